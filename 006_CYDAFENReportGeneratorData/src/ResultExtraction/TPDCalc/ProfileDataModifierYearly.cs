/*
 * Wraps a yearly profile modifier COM object, reading or writing one hourly value at a time after
 * checking that the hour lies within the year.
 */
using System;
using Microsoft.CSharp.RuntimeBinder;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;
public class ProfileDataModifierYearly : ProfileDataModifier
{
    public double GetYearlyValue(int hour)
    {
        // Valid hours run from 1 to 8760 (365 × 24), counting from one, so hour 0 or 8761 throws
        // before the COM call is made.
        if (hour < 1 || hour > 8760)
        {
            throw new ArgumentException("hour must be between 1 and 8760.");
        }

        return COMComponent.GetYearlyValue(hour);
    }

    public double SetYearlyValue(int hour, double val)
    {
        if (hour < 1 || hour > 8760)
        {
            throw new ArgumentException("hour must be between 1 and 8760.");
        }

        return COMComponent.SetYearlyValue(hour, val);
    }

    public ProfileDataModifierYearly(TPD.ProfileDataModifierYearly comComponent) : base(comComponent) {}
}
