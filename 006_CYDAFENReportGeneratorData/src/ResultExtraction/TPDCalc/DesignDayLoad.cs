using System;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// The C# wrapper for a <c>DesignDayLoad</c> COM instance
    /// </summary>
    public class DesignDayLoad
    {
        /// <summary>
        /// Kept protected, unlike the other wrappers, so callers outside this class and its
        /// subclasses cannot reach the COM object directly.
        /// </summary>
        protected TPD.DesignDayLoad COMLoad { get; }

        public string Name
        {
            get => COMLoad.Name;
            set => COMLoad.Name = value;
        }

        public string Description
        {
            get => COMLoad.Description;
            set => COMLoad.Description = value;
        }

        public int YearDay
        {
            get => COMLoad.YearDay;
            set
            {
                // Unlike the hours in DesignConditionLoad, YearDay is passed through without any
                // shift, so 1 here is stored as 1.
                if (value < 1 || value > 365) throw new ArgumentException("YearDay must be between 1 and 365.");
                COMLoad.YearDay = value;
            }
        }

        public int Repetitions
        {
            get => COMLoad.Repetitions;
            set 
            {
                // Zero passes this check; only negative counts throw, whatever the message says.
                if (value < 0) throw new ArgumentException("no. of reps must be bigger than 0.");
                COMLoad.Repetitions = value;
            }
        }

        //Methods
        public DesignConditionLoad GetDesignCondition() => new DesignConditionLoad(COMLoad.GetDesignCondition());
        public PlantDayType GetDayType() => new PlantDayType(COMLoad.GetDayType());


        //Constructors
        /// <summary>
        /// Initialises a new instance of the <c>DesignDayLoad</c> wrapper class to wrap the specified COM object
        /// </summary>
        /// <param name="comLoad">The COM <c>DesignDayLoad</c> instance to wrap</param>
        /// <exception cref="ArgumentNullException">Thrown if a "null" value is passed in for the COM object</exception>
        public DesignDayLoad(TPD.DesignDayLoad comLoad)
        {
            COMLoad = comLoad ?? throw new ArgumentNullException(nameof(comLoad));
        }
    }
}
