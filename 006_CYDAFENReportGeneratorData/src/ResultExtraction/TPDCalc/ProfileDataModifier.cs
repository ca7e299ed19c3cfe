/*
 * Base for wrappers around a COM profile-data modifier held as dynamic, so Multiplier and
 * GetProfile bind at run time to whatever object a subclass passes in; the constructor rejects
 * null, so members use it unchecked.
 */
using Microsoft.CSharp.RuntimeBinder;
using System;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public abstract class ProfileDataModifier
    {
        #region Properties

        protected dynamic COMComponent { get; }

        public tpdProfileDataModifierMultiplier Multiplier
        {
            get
            {
                return COMComponent.Multiplier;
            }
            set
            {
                COMComponent.Multiplier = value;
            }
        }

        #endregion

        #region Methods
        public ProfileData GetProfile()
        {
            // Each call builds a new ProfileData around the profile the COM object returns.
            return new ProfileData(COMComponent.GetProfile());
        }
        #endregion

        #region Constructor
        protected ProfileDataModifier(dynamic comComponent)
        {
            COMComponent = comComponent ?? throw new ArgumentNullException("comComponent");
        }

        #endregion
    }
}
