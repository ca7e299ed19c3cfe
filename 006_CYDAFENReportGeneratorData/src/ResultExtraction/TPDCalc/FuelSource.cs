/*
 * Wraps a TPD fuel source so callers can read and write its settings and call its methods through
 * .NET types. Every property forwards to the COM object held in COMFuel, so a setter changes the
 * underlying model rather than a copy held here. Related COM objects such as the schedule, energy
 * centre, components and tariff profiles are wrapped in their own classes on each call. The
 * hour-based accessors check the hour before passing it to the COM object.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.ArrayMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
	public class FuelSource
	{
		/// <summary>
		/// Set once by the constructor, which rejects null, so every member can dereference it
		/// without a check.
		/// </summary>
		public TPD.FuelSource COMFuel { get; }
		public string Name { get => COMFuel.Name; set => COMFuel.Name = value; }
		public string Description { get => COMFuel.Description; set => COMFuel.Description = value; }
		public string GUID { get => COMFuel.GUID; set => COMFuel.GUID = value; }
		/// <summary>
		/// Electrical goes through the VT_BOOL helper conversions in both directions instead of a
		/// plain bool assignment.
		/// </summary>
		public bool Electrical { get => COMFuel.Electrical.ConvertVT_BOOLToBool(); set => COMFuel.Electrical = value.ConvertBoolToVT_BOOL(); }
		public double CO2Factor { get => COMFuel.CO2Factor; set => COMFuel.CO2Factor = value; }
		public double PeakCost { get => COMFuel.PeakCost; set => COMFuel.PeakCost = value; }
		public double OffPeakCost { get => COMFuel.OffPeakCost; set => COMFuel.OffPeakCost = value; }
		public float CustomerMonthlyCharge { get => COMFuel.CustomerMonthlyCharge; set => COMFuel.CustomerMonthlyCharge = value; }
		public float FuelCostAdjustment { get => COMFuel.FuelCostAdjustment; set => COMFuel.FuelCostAdjustment = value; }
		public float Discount { get => COMFuel.Discount; set => COMFuel.Discount = value; }
		public TPD.tpdTimeOfUseType TimeOfUseType { get => COMFuel.TimeOfUseType; set => COMFuel.TimeOfUseType = value; }
		/// <summary>
		/// Each read builds a new PlantSchedule wrapper, so two reads give different wrapper
		/// instances over the same schedule. A null COM schedule reads as null, and assigning null
		/// passes null through via the null-conditional operator.
		/// </summary>
		public PlantSchedule Schedule { get => COMFuel.Schedule is null ? null : new PlantSchedule(COMFuel.Schedule); set => COMFuel.Schedule = value?.COMSchedule; }

		public EnergyCentre GetEnergyCentre()
		{
			return new EnergyCentre(COMFuel.GetEnergyCentre());
		}

		public int GetComponentCount()
		{
			return COMFuel.GetComponentCount();
		}

		public CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent GetComponent(int index)
		{
			// The COM component is handed to PlantComponent.FindComponentType with true, and the
			// wrapper it produces is returned.
			return PlantComponent.FindComponentType(COMFuel.GetComponent(index), true);
		}

		public TariffProfileData AddTariffProfileDemand()
		{
			return new TariffProfileData(COMFuel.AddTariffProfileDemand());
		}

		public TariffProfileData AddTariffProfileConsumption()
		{
			return new TariffProfileData(COMFuel.AddTariffProfileConsumption());
		}

		public void RemoveTariffProfileDemand(TariffProfileData pd)
		{
			// pd is dereferenced for its COMProfile, so a null argument throws before any call
			// reaches the model.
			COMFuel.RemoveTariffProfileDemand(pd.COMProfile);
		}

		public void RemoveTariffProfileConsumption(TariffProfileData pd)
		{
			COMFuel.RemoveTariffProfileConsumption(pd.COMProfile);
		}

		public float GetHourlyValue(int hour)
		{
			// The check runs before the COM call, so an invalid hour raises ArgumentException here
			// instead of reaching the model. The message gives the accepted range as 1 to 24.
			if (!TimePeriods.CheckValidDayHour(hour))
				throw new ArgumentException("hour must be between 1 and 24.");
			return COMFuel.GetHourlyValue(hour);
		}

		public void SetHourlyValue(int hour, float newValue)
		{
			if (!TimePeriods.CheckValidDayHour(hour))
				throw new ArgumentException("hour must be between 1 and 24.");
			COMFuel.SetHourlyValue(hour, newValue);
		}

		public float GetYearlyValue(int hour)
		{
			// Yearly hours use the 1-based year-hour check, and the message gives 1 to 8760, the
			// hours in a 365-day year (365 × 24 = 8760).
			if (!TimePeriods.CheckValidYearHour1Based(hour))
				throw new ArgumentException("hour must be between 1 and 8760.");
			return COMFuel.GetYearlyValue(hour);
		}

		public void SetYearlyValue(int hour, float newValue)
		{
			if (!TimePeriods.CheckValidYearHour1Based(hour))
				throw new ArgumentException("hour must be between 1 and 8760.");
			COMFuel.SetYearlyValue(hour, newValue);
		}

		public double[] GetYearlyValues()
		{
			// If the COM result isn't an Array, the as cast yields null and the method returns
			// null rather than throwing. Otherwise the values are copied into a zero-based double
			// array by ToZeroBasedArray.
			Array vals = COMFuel.GetYearlyValues() as Array;
			return vals?.ToZeroBasedArray<double>();
		}

		public FuelSource(TPD.FuelSource source)
		{
			COMFuel = source ?? throw new ArgumentNullException(nameof(source));
		}
	}
}
