/*
 * Builds the version-specific TM59 zone context from one argument object. Create validates the
 * arguments, then picks the 2017 or 2026 context class and attaches the matching assessment
 * strategy. The returned object is therefore ready for HasPassed to delegate to it. The 2026
 * context also receives the ceiling fan speed. Invalid configurations surface as a private
 * exception type, which callers outside this class can only catch as Exception.
 */
using System;
using System.Runtime.Serialization;
using TSD;
using CYDAFEN.ReportGenerator.Data.ArgClasses;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59Assessments;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public static class TM59Factory
    {
        public static TM59ZoneObjContextBase Create(
            TM59ArgsModern args,
            TM59Version version,
            bool calculateAdditionalTM52Criteria)
        {
            // The null-conditional makes a null args object fail here too, reported under the name
            // TSDZone.
            if (args?.TSDZone == null)
            {
                throw new ArgumentNullException(nameof(args.TSDZone), "TSDZone must not be null.");
            }

            // CheckErrors signals success by returning null; any non-null string is treated as an
            // error message and thrown.
            string errors = args.CheckErrors(version);
            if (errors != null)
            {
                throw new InvalidConfigurationException(errors);
            }


            switch (version)
            {
                case TM59Version.V2017:
                    // The strategy is set in an object initializer, which runs after the
                    // constructor, so nothing inside the context's constructor can rely on
                    // AssessmentStrategy.
                    return new TM59ZoneObjContext2017(
                        args.TSDZone,
                        args.RoomUse,
                        args.SystemType,
                        args.Category,
                        calculateAdditionalTM52Criteria,
                        args.WindSpeed)
                    {
                        AssessmentStrategy = new TM59Assessment2017()
                    };

                case TM59Version.V2026:
                    return new TM59ZoneObjContext2026(
                        args.TSDZone,
                        args.RoomUse,
                        args.SystemType,
                        args.Category,
                        calculateAdditionalTM52Criteria,
                        args.WindSpeed,
                        args.CeilingFanSpeed)
                    {
                        AssessmentStrategy = new TM59Assessment2026()
                    };

                // A TM59Version value with no case here, for example an integer cast to the enum,
                // ends up in this branch.
                default:
                    throw new NotImplementedException("Unknown TM59 version");
            }
        }

        [Serializable]
        private class InvalidConfigurationException : Exception
        {
            public InvalidConfigurationException()
            {
            }

            public InvalidConfigurationException(string message) : base(message)
            {
            }

            public InvalidConfigurationException(string message, Exception innerException) : base(message, innerException)
            {
            }

            /// <summary>
            /// This protected constructor taking SerializationInfo lets the Serializable exception
            /// be rebuilt during serialization.
            /// </summary>
            protected InvalidConfigurationException(SerializationInfo info, StreamingContext context)
                : base(info, context)
            {
            }

        }
    }
}
