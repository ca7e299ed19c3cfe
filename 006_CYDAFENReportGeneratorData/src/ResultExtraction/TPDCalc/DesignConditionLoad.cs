using System;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// The C# wrapper for a <c>DesignConditionLoad</c> COM instance
    /// </summary>
    public class DesignConditionLoad
    {
        public TPD.DesignConditionLoad COMLoad { get; }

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

        public tpdDesignConditionType Type
        {
            get => COMLoad.Type;
            set => COMLoad.Type = value;
        }

        public int PrecondHours
        {
            get => COMLoad.PrecondHours;
            set
            {
                //Validate
                if (value < 0) throw new ArgumentException("Precond hours must be bigger than or equal to zero");
                // Zero is allowed and means no preconditioning hours; only negative values are
                // rejected.
                COMLoad.PrecondHours = value;
            }
        }

        public int StartHour
        {
            // The COM object counts hours from 0 while this wrapper exposes them from 1, so a
            // stored 0 reads as 1 and a stored 8759 reads as 8760.
            get =>  (COMLoad.StartHour + 1);
            set
            {
                // Only 1 to 8760 is accepted, one value per hour of a 365-day year; setting 1
                // stores 0 and setting 8760 stores 8759.
                if (value < 1 || value > 8760) throw new ArgumentException("Start hour must be between 1 and 8760");
                COMLoad.StartHour = (value - 1);
            }
        }

        public int EndHour
        {
            get => (COMLoad.EndHour + 1);
            set
            {
                // Same 1-based range and shift as StartHour; nothing here checks that EndHour is
                // not before StartHour.
                if (value < 1 || value > 8760)
                    throw new ArgumentException("End hour must be between 1 and 8760");
                COMLoad.EndHour = (value - 1);
            }
        }

        //Methods
        public EnergyCentre GetEnergyCentre() => new EnergyCentre(COMLoad.GetEnergyCentre());
        public int GetDesignDayCount() => COMLoad.GetDesignDayCount();
        /// <summary>
        /// The index is passed to COM unchanged, so its base and range are whatever the COM object
        /// expects, unlike the 1-based hours above.
        /// </summary>
        public DesignDayLoad GetDesignDay(int index) => new DesignDayLoad(COMLoad.GetDesignDay(index));


        //Constructors
        /// <summary>
        /// Initialises a new instance of the <c>DesignConditionLoad</c> wrapper class to wrap the specified COM object
        /// </summary>
        /// <param name="comLoad">The COM <c>DesignConditionLoad</c> instance to wrap</param>
        /// <exception cref="ArgumentNullException">Thrown if a "null" value is passed in for the COM object</exception>
        public DesignConditionLoad(TPD.DesignConditionLoad comLoad)
        {
            COMLoad = comLoad ?? throw new ArgumentNullException(nameof(comLoad));
        }
    }
}
