// Stand-in for the simulation host's systems library (TPD, a COM library of the host): the systems
// objects the project uses, each one an element of the document's XML file (see TpdObject.cs and
// stubs/README.md, "TPD"). Generated compactly from the members the project calls.
using global::System;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Xml.Linq;

namespace TPD
{
    public class PlantComponent : TpdObject
    {
    }

    public class AbsorptionChiller : PlantComponent
    {
        public ProfileData AncillaryLoad { get => Obj<ProfileData>("AncillaryLoad"); }
        public double Capacity1 { get => Get<double>("Capacity1"); }
        public double Capacity2 { get => Get<double>("Capacity2"); }
        public double Capacity3 { get => Get<double>("Capacity3"); }
        public double DesignPressureDrop1 { get => Get<double>("DesignPressureDrop1"); }
        public double DesignPressureDrop2 { get => Get<double>("DesignPressureDrop2"); }
        public double DesignPressureDrop3 { get => Get<double>("DesignPressureDrop3"); }
        public object Duty { get => Any("Duty"); }
        public ProfileData Efficiency { get => Obj<ProfileData>("Efficiency"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public int IsWaterSource { get => Get<int>("IsWaterSource"); set => Put("IsWaterSource", value); }
        public int LossesInSizing { get => Get<int>("LossesInSizing"); set => Put("LossesInSizing", value); }
        public ProfileData MinOutTempSource { get => Obj<ProfileData>("MinOutTempSource"); }
        public string Name { get => Get<string>("Name"); }
    }

    public class AdditionalDataStore : TpdObject
    {
        public double GetDbl(string a0) => Get<double>(Key(a0));
        public int GetInt(string a0) => Get<int>(Key(a0));
        public string GetString(string a0) => Get<string>(Key(a0));
        public void SetDbl(string a0, object a1) => Put(Key(a0), a1);
        public void SetInt(string a0, object a1) => Put(Key(a0), a1);
        public void SetString(string a0, object a1) => Put(Key(a0), a1);
    }

    public class AirSourceHeatPump : PlantComponent
    {
        public ProfileData AncillaryLoad { get => Obj<ProfileData>("AncillaryLoad"); }
        public object CoolingCapacity { get => Any("CoolingCapacity"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object HeatingCapacity { get => Any("HeatingCapacity"); }
        public string Name { get => Get<string>("Name"); }
        public double StandbyPower { get => Get<double>("StandbyPower"); }
    }

    public class BoilerPlant : PlantComponent
    {
        public ProfileData AncillaryLoad { get => Obj<ProfileData>("AncillaryLoad"); }
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignDeltaT { get => Get<double>("DesignDeltaT"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public object Duty { get => Any("Duty"); }
        public ProfileData Efficiency { get => Obj<ProfileData>("Efficiency"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public string Name { get => Get<string>("Name"); }
    }

    public class SystemComponent : TpdObject
    {
        public tpdManufacturerIcon ManufacturerLogo { get => Get<tpdManufacturerIcon>("ManufacturerLogo"); set => Put("ManufacturerLogo", value); }
    }

    public class ZoneComponent : SystemComponent
    {
    }

    public class ChilledBeam : ZoneComponent
    {
        public object BypassFactor { get => Any("BypassFactor"); }
        public object CoolingDuty { get => Any("CoolingDuty"); }
        public SizedFlowVariable DesignFlowRate { get => Obj<SizedFlowVariable>("DesignFlowRate"); }
        public object DesignFlowType { get => Any("DesignFlowType"); }
        public object Duty { get => Any("Duty"); }
        public object Flags { get => Any("Flags"); }
        public CoolingGroup GetCoolingGroup() => Obj<CoolingGroup>("CoolingGroup");
        public string GetFullName() => FullName();
        public HeatingGroup GetHeatingGroup() => Obj<HeatingGroup>("HeatingGroup");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object HeatingDuty { get => Any("HeatingDuty"); }
        public object HeatingEfficiency { get => Any("HeatingEfficiency"); }
        public object ZonePosition { get => Any("ZonePosition"); }
    }

    public class Chiller : PlantComponent
    {
        public double Capacity { get => Get<double>("Capacity"); }
        public ProfileData CondenserFanLoad { get => Obj<ProfileData>("CondenserFanLoad"); }
        public double DesignDeltaT { get => Get<double>("DesignDeltaT"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public object Duty { get => Any("Duty"); }
        public ProfileData Efficiency { get => Obj<ProfileData>("Efficiency"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public int IsDirectAbsChiller { get => Get<int>("IsDirectAbsChiller"); set => Put("IsDirectAbsChiller", value); }
        public int LossesInSizing { get => Get<int>("LossesInSizing"); set => Put("LossesInSizing", value); }
        public string Name { get => Get<string>("Name"); }
    }

    public class CHP : PlantComponent
    {
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignDeltaT { get => Get<double>("DesignDeltaT"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public object Duty { get => Any("Duty"); }
        public ProfileData Efficiency { get => Obj<ProfileData>("Efficiency"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public ProfileData HeatPowerRatio { get => Obj<ProfileData>("HeatPowerRatio"); }
        public string Name { get => Get<string>("Name"); }
    }

    public class ComponentGroup : SystemComponent
    {
        public SystemComponent GetComponent(object a0) => (SystemComponent)Nth(typeof(SystemComponent), a0);
        public int GetComponentCount() => Count(typeof(SystemComponent));
    }

    public class ControlArc : TpdObject
    {
        public void AddNode(object a0, object a1) => AddNodeAt(a0, a1);
        public int ControlPort { get => Get<int>("ControlPort"); set => Put("ControlPort", value); }
        public Controller GetChainController() => Obj<Controller>("ChainController");
        public SystemComponent GetComponent() => Obj<SystemComponent>("Component");
        public Controller GetController() => Obj<Controller>("Controller");
        public ComponentGroup GetGroup() => Obj<ComponentGroup>("Group");
        public int GetNodeCount() => Series("NodePosX").Length;
        public int GetNodePosX(object a0) => (int)At("NodePosX", a0);
        public int GetNodePosY(object a0) => (int)At("NodePosY", a0);
    }

    public class Controller : TpdObject
    {
        public ControlArc AddChainArc(Controller a0) { var a = Add(typeof(ControlArc)); a.Put("ChainController", a0); return (ControlArc)a; }
        public ControlArc AddControlArc(SystemComponent a0) { var a = Add(typeof(ControlArc)); a.Put("Component", a0); return (ControlArc)a; }
        public void AddDayType(PlantDayType a0) => AddRef((TpdObject)a0);
        public SensorArc AddSensorArc(Duct a0) { var a = Add(typeof(SensorArc)); a.Put("Duct", a0); return (SensorArc)a; }
        public SensorArc AddSensorArcToComponent(SystemComponent a0, object a1) { var a = Add(typeof(SensorArc)); a.Put("Component", a0); a.Put("SensorPort", a1); return (SensorArc)a; }
        public double Band { get => Get<double>("Band"); set => Put("Band", value); }
        public string Code { get => Get<string>("Code"); set => Put("Code", value); }
        public tpdControlType ControlType { get => Get<tpdControlType>("ControlType"); set => Put("ControlType", value); }
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public int Flags { get => Get<int>("Flags"); set => Put("Flags", value); }
        public ControlArc GetChainArc(object a0) => (ControlArc)Nth(typeof(ControlArc), a0);
        public int GetChainArcCount() => Count(typeof(ControlArc));
        public ControlArc GetControlArc(object a0) => (ControlArc)Nth(typeof(ControlArc), a0);
        public int GetControlArcCount() => Count(typeof(ControlArc));
        public PlantDayType GetDayType(object a0) => (PlantDayType)Nth(typeof(PlantDayType), a0);
        public int GetDayTypeCount() => Count(typeof(PlantDayType));
        public ComponentGroup GetGroup() => Obj<ComponentGroup>("Group");
        public TasPosition GetPosition() => Position();
        public ControllerProfileData GetProfile() => Obj<ControllerProfileData>("Profile");
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public SensorArc GetSensorArc(object a0) => (SensorArc)Nth(typeof(SensorArc), a0);
        public int GetSensorArcCount() => Count(typeof(SensorArc));
        public ControllerProfileData GetSetbackProfile() => Obj<ControllerProfileData>("SetbackProfile");
        public System GetSystem() => Obj<System>("System");
        public double Gradient { get => Get<double>("Gradient"); set => Put("Gradient", value); }
        public double Max { get => Get<double>("Max"); set => Put("Max", value); }
        public double Min { get => Get<double>("Min"); set => Put("Min", value); }
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public void RemoveDayType(PlantDayType a0) => RemoveKid((TpdObject)a0);
        public void RemoveSchedule() => Put("Schedule", null);
        public SensorArc SensorArc1 { get => Obj<SensorArc>("SensorArc1"); set => Put("SensorArc1", value); }
        public SensorArc SensorArc2 { get => Obj<SensorArc>("SensorArc2"); set => Put("SensorArc2", value); }
        public tpdSensorPresetType SensorPresetType { get => Get<tpdSensorPresetType>("SensorPresetType"); set => Put("SensorPresetType", value); }
        public tpdSensorType SensorType { get => Get<tpdSensorType>("SensorType"); set => Put("SensorType", value); }
        public double SetbackBand { get => Get<double>("SetbackBand"); set => Put("SetbackBand", value); }
        public double SetbackGradient { get => Get<double>("SetbackGradient"); set => Put("SetbackGradient", value); }
        public double SetbackMax { get => Get<double>("SetbackMax"); set => Put("SetbackMax", value); }
        public double SetbackMin { get => Get<double>("SetbackMin"); set => Put("SetbackMin", value); }
        public double SetbackSetpoint { get => Get<double>("SetbackSetpoint"); set => Put("SetbackSetpoint", value); }
        public double Setpoint { get => Get<double>("Setpoint"); set => Put("Setpoint", value); }
        public void SetPosition(object a0, object a1) { Put("PosX", a0); Put("PosY", a1); }
        public void SetSchedule(PlantSchedule a0) => Put("Schedule", a0);
    }

    public class ControllerProfileData : TpdObject
    {
        public ControllerProfilePoint AddPoint(object a0, object a1) { var p = Add(typeof(ControllerProfilePoint)); p.Put("x", a0); p.Put("y", a1); return (ControllerProfilePoint)p; }
        public void Clear() => El.Elements("ControllerProfilePoint").Remove();
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public int FirstDay { get => Get<int>("FirstDay"); set => Put("FirstDay", value); }
        public ControllerProfilePoint GetAt(object a0) => (ControllerProfilePoint)Nth(typeof(ControllerProfilePoint), a0);
        public int LastDay { get => Get<int>("LastDay"); set => Put("LastDay", value); }
        public float MinDemand { get => Get<float>("MinDemand"); set => Put("MinDemand", value); }
        public int Size() => Count(typeof(ControllerProfilePoint));
    }

    public class ControllerProfilePoint : TpdObject
    {
        public double x { get => Get<double>("x"); set => Put("x", value); }
        public double y { get => Get<double>("y"); set => Put("y", value); }
    }

    public class CoolingCoil : SystemComponent
    {
        public object BypassFactor { get => Any("BypassFactor"); }
        public object Duty { get => Any("Duty"); }
        public object DutyFraction { get => Any("DutyFraction"); }
        public object DutyType { get => Any("DutyType"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public CoolingGroup GetCoolingGroup() => Obj<CoolingGroup>("CoolingGroup");
        public DesignConditionLoad GetDesignCondition(object a0) => (DesignConditionLoad)DesignOwner().Nth(typeof(DesignConditionLoad), a0);
        public int GetDesignConditionCount() => DesignOwner().Count(typeof(DesignConditionLoad));
        public string GetFullName() => FullName();
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public ProfileData MinimumOffcoil { get => Obj<ProfileData>("MinimumOffcoil"); }
        public object Setpoint { get => Any("Setpoint"); }
    }

    public class PlantGroup : PlantComponent
    {
    }

    public class CoolingGroup : PlantGroup
    {
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public double MaximumReturnTemp { get => Get<double>("MaximumReturnTemp"); }
        public string Name { get => Get<string>("Name"); }
        public object VariableFlowCapacity { get => Any("VariableFlowCapacity"); }
    }

    public class CoolingTower : PlantComponent
    {
        public double AirWaterFlowRatio { get => Get<double>("AirWaterFlowRatio"); }
        public ProfileData AncillaryLoad { get => Obj<ProfileData>("AncillaryLoad"); }
        public double BlowdownConcentrationRatio { get => Get<double>("BlowdownConcentrationRatio"); }
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignApproach { get => Get<double>("DesignApproach"); }
        public double DesignExternalWetbulb { get => Get<double>("DesignExternalWetbulb"); }
        public object DesignExternalWetbulbSource { get => Any("DesignExternalWetbulbSource"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public double DesignRange { get => Get<double>("DesignRange"); }
        public double DesignWaterFlowRate { get => Get<double>("DesignWaterFlowRate"); }
        public double FanLoadRatio { get => Get<double>("FanLoadRatio"); }
        public ProfileData FanSFP { get => Obj<ProfileData>("FanSFP"); }
        public object FanSizingType { get => Any("FanSizingType"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public double HeatTransCoeff { get => Get<double>("HeatTransCoeff"); }
        public SizedVariable HeatTransSurfArea { get => Obj<SizedVariable>("HeatTransSurfArea"); }
        public double LimitingWetbulb { get => Get<double>("LimitingWetbulb"); }
        public object MainAirFlowRate { get => Any("MainAirFlowRate"); }
        public ProfileData MaxAirFlowRate { get => Obj<ProfileData>("MaxAirFlowRate"); }
        public double MinAirFlowRate { get => Get<double>("MinAirFlowRate"); }
        public double MinApproach { get => Get<double>("MinApproach"); }
        public string Name { get => Get<string>("Name"); }
        public object VariableFans { get => Any("VariableFans"); }
        public double WaterDriftLoss { get => Get<double>("WaterDriftLoss"); }
        public object WaterFlowSizingType { get => Any("WaterFlowSizingType"); }
    }

    public class Damper : SystemComponent
    {
        public object Capacity { get => Any("Capacity"); }
        public SizedFlowVariable DesignFlowRate { get => Obj<SizedFlowVariable>("DesignFlowRate"); }
        public object DesignFlowType { get => Any("DesignFlowType"); }
        public object DesignPressureDrop { get => Any("DesignPressureDrop"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public string GetFullName() => FullName();
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object MinFreshAirRate { get => Any("MinFreshAirRate"); }
        public object MinFreshAirType { get => Any("MinFreshAirType"); }
        public SizedFlowVariable MinimumFlowRate { get => Obj<SizedFlowVariable>("MinimumFlowRate"); }
    }

    public class DesiccantWheel : SystemComponent
    {
        public object ElectricalLoad { get => Any("ElectricalLoad"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public ProfileData HESetpoint { get => Obj<ProfileData>("HESetpoint"); }
        public object HESetpointMethod { get => Any("HESetpointMethod"); }
        public object LatentHEEfficiency { get => Any("LatentHEEfficiency"); }
        public ProfileData MaximumRH { get => Obj<ProfileData>("MaximumRH"); }
        public ProfileData MinimumRH { get => Obj<ProfileData>("MinimumRH"); }
        public object Reactivation { get => Any("Reactivation"); }
        public object SensibleEfficiency { get => Any("SensibleEfficiency"); }
        public object SensibleHEEfficiency { get => Any("SensibleHEEfficiency"); }
    }

    public class DesignConditionLoad : TpdObject
    {
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public int EndHour { get => Get<int>("EndHour"); set => Put("EndHour", value); }
        public DesignDayLoad GetDesignDay(object a0) => (DesignDayLoad)Nth(typeof(DesignDayLoad), a0);
        public int GetDesignDayCount() => Count(typeof(DesignDayLoad));
        public EnergyCentre GetEnergyCentre() => Obj<EnergyCentre>("EnergyCentre");
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public int PrecondHours { get => Get<int>("PrecondHours"); set => Put("PrecondHours", value); }
        public int StartHour { get => Get<int>("StartHour"); set => Put("StartHour", value); }
        public tpdDesignConditionType Type { get => Get<tpdDesignConditionType>("Type"); set => Put("Type", value); }
    }

    public class DesignDayLoad : TpdObject
    {
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public PlantDayType GetDayType() => Obj<PlantDayType>("DayType");
        public DesignConditionLoad GetDesignCondition() => Obj<DesignConditionLoad>("DesignCondition");
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public int Repetitions { get => Get<int>("Repetitions"); set => Put("Repetitions", value); }
        public int YearDay { get => Get<int>("YearDay"); set => Put("YearDay", value); }
    }

    public class DHWGroup : PlantGroup
    {
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object LoadDistribution { get => Any("LoadDistribution"); }
        public double MinimumReturnTemp { get => Get<double>("MinimumReturnTemp"); }
        public string Name { get => Get<string>("Name"); }
    }

    public class DryCooler : PlantComponent
    {
        public object AllowHeating { get => Any("AllowHeating"); }
        public ProfileData AncillaryLoad { get => Obj<ProfileData>("AncillaryLoad"); }
        public double Capacity { get => Get<double>("Capacity"); }
        public ProfileData CoolingSetpoint { get => Obj<ProfileData>("CoolingSetpoint"); }
        public double DesignExternalDB { get => Get<double>("DesignExternalDB"); }
        public object DesignExternalDBSource { get => Any("DesignExternalDBSource"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public double DesignRange { get => Get<double>("DesignRange"); }
        public double DesignWaterFlowRate { get => Get<double>("DesignWaterFlowRate"); }
        public object DryCoolerExchType { get => Any("DryCoolerExchType"); }
        public ProfileData Efficiency { get => Obj<ProfileData>("Efficiency"); }
        public ProfileData FanSFP { get => Obj<ProfileData>("FanSFP"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object HasPreCooling { get => Any("HasPreCooling"); }
        public ProfileData HeatingSetpoint { get => Obj<ProfileData>("HeatingSetpoint"); }
        public double LimitingDB { get => Get<double>("LimitingDB"); }
        public object MaxFlowRate { get => Any("MaxFlowRate"); }
        public double MinAFRRatio { get => Get<double>("MinAFRRatio"); }
        public double MinAirFlowRate { get => Get<double>("MinAirFlowRate"); }
        public double MinSetPDeltaTCooling { get => Get<double>("MinSetPDeltaTCooling"); }
        public double MinSetPDeltaTHeating { get => Get<double>("MinSetPDeltaTHeating"); }
        public string Name { get => Get<string>("Name"); }
        public ProfileData PreCoolEffectiveness { get => Obj<ProfileData>("PreCoolEffectiveness"); }
        public SizedVariable PreCoolWaterFlowCap { get => Obj<SizedVariable>("PreCoolWaterFlowCap"); }
        public object VariableFans { get => Any("VariableFans"); }
        public object WaterFlowSizingType { get => Any("WaterFlowSizingType"); }
    }

    public class Duct : TpdObject
    {
        public void AddNode(object a0, object a1) => AddNodeAt(a0, a1);
        public SystemComponent GetDownstreamComponent() => Obj<SystemComponent>("DownstreamComponent");
        public int GetDownstreamComponentPort() => Get<int>("DownstreamComponentPort");
        public float GetFlowRate(object a0) => (float)At("FlowRate", a0);
        public ComponentGroup GetGroup() => Obj<ComponentGroup>("Group");
        public float GetHumRat(object a0) => (float)At("HumRat", a0);
        public int GetNodeCount() => Series("NodePosX").Length;
        public int GetNodePosX(object a0) => (int)At("NodePosX", a0);
        public int GetNodePosY(object a0) => (int)At("NodePosY", a0);
        public float GetPollutant(object a0) => (float)At("Pollutant", a0);
        public float GetPressure(object a0) => (float)At("Pressure", a0);
        public SensorArc GetSensorArc(object a0) => (SensorArc)Nth(typeof(SensorArc), a0);
        public int GetSensorArcCount() => Count(typeof(SensorArc));
        public System GetSystem() => Obj<System>("System");
        public float GetTemp(object a0) => (float)At("Temp", a0);
        public SystemComponent GetUpstreamComponent() => Obj<SystemComponent>("UpstreamComponent");
        public int GetUpstreamComponentPort() => Get<int>("UpstreamComponentPort");
        public void SetFlowRate(object a0, object a1) => SetAt("FlowRate", a0, a1);
        public void SetHumRat(object a0, object a1) => SetAt("HumRat", a0, a1);
        public void SetPollutant(object a0, object a1) => SetAt("Pollutant", a0, a1);
        public void SetPressure(object a0, object a1) => SetAt("Pressure", a0, a1);
        public void SetTemp(object a0, object a1) => SetAt("Temp", a0, a1);
    }

    public class DXCoil : SystemComponent
    {
        public object BypassFactor { get => Any("BypassFactor"); }
        public tpdCoolingControlMethod ControlMethod { get => Get<tpdCoolingControlMethod>("ControlMethod"); set => Put("ControlMethod", value); }
        public object CoolingDuty { get => Any("CoolingDuty"); }
        public ProfileData CoolingSetpoint { get => Obj<ProfileData>("CoolingSetpoint"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object HeatingDuty { get => Any("HeatingDuty"); }
        public ProfileData HeatingSetpoint { get => Obj<ProfileData>("HeatingSetpoint"); }
        public ProfileData MaximumOffcoil { get => Obj<ProfileData>("MaximumOffcoil"); }
        public ProfileData MinimumOffcoil { get => Obj<ProfileData>("MinimumOffcoil"); }
    }

    public class DXCoilUnit : ZoneComponent
    {
        public object CoolingDuty { get => Any("CoolingDuty"); }
        public object DesignFlowRate { get => Any("DesignFlowRate"); }
        public object DesignFlowType { get => Any("DesignFlowType"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object HeatingDuty { get => Any("HeatingDuty"); }
    }

    public class ElectricalGroup : PlantGroup
    {
        public object ElectricalGroupType { get => Any("ElectricalGroupType"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public string Name { get => Get<string>("Name"); }
    }

    public class EnergyCentre : TpdObject
    {
        public DesignConditionLoad AddDesignCondition() => (DesignConditionLoad)Add(typeof(DesignConditionLoad));
        public fluid AddFluid() => (fluid)Add(typeof(fluid));
        public FuelSource AddFuelSource() => (FuelSource)Add(typeof(FuelSource));
        public FuelSource AddFuelSourceFromLib(FuelSource a0) { var e = new XElement(((TpdObject)a0).El); e.SetAttributeValue("GUID", null); El.Add(e); return (FuelSource)Wrap(Doc, e); }
        public PlantRoom AddPlantRoom() => (PlantRoom)Add(typeof(PlantRoom));
        public PlantSchedule AddSchedule(tpdScheduleType a0) { var s = Add(typeof(PlantSchedule)); s.Put("Type", a0); return (PlantSchedule)s; }
        public void AddTSDData(object a0, object a1) { Add(typeof(TSDData)).Put("TSDPath", a0); }
        public AdditionalDataStore DataStore => Own<AdditionalDataStore>("DataStore");
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public tpdExternalConditionsSource ExternalConditionsSource { get => Get<tpdExternalConditionsSource>("ExternalConditionsSource"); set => Put("ExternalConditionsSource", value); }
        public object ExternalHumRat { get => Any("ExternalHumRat"); }
        public object ExternalPollutant { get => Any("ExternalPollutant"); }
        public object ExternalTemp { get => Any("ExternalTemp"); }
        public object ExternalWaterTemp { get => Any("ExternalWaterTemp"); }
        public int Flags { get => Get<int>("Flags"); set => Put("Flags", value); }
        public PlantCalendar GetCalendar() => (PlantCalendar)W1(typeof(PlantCalendar));
        public DesignConditionLoad GetDesignCondition(object a0) => (DesignConditionLoad)Nth(typeof(DesignConditionLoad), a0);
        public int GetDesignConditionCount() => Count(typeof(DesignConditionLoad));
        public int GetEndHour() => Get<int>("EndHour");
        public fluid GetFluid(object a0) => (fluid)Nth(typeof(fluid), a0);
        public int GetFluidCount() => Count(typeof(fluid));
        public FuelSource GetFuelSource(object a0) => (FuelSource)Nth(typeof(FuelSource), a0);
        public int GetFuelSourceCount() => Count(typeof(FuelSource));
        public DesignConditionLoad GetNullDesignCondition() => Obj<DesignConditionLoad>("NullDesignCondition");
        public PlantRoom GetPlantRoom(object a0) => (PlantRoom)Nth(typeof(PlantRoom), a0);
        public int GetPlantRoomCount() => Count(typeof(PlantRoom));
        public int GetPrecondHours() => Get<int>("PrecondHours");
        public int GetResultBitmap(string a0, int a1, int a2, tpdGraphType a3, tpdResultsPeriod a4, object a5) => Outputs.ResultBitmap(this, a0, a1, a2, (int)a3, a4);
        public int GetResultCSV(string a0, tpdGraphType a1, tpdResultsPeriod a2, object a3, object a4) => Outputs.ResultCSV(this, a0, (int)a1, a2, a3, a4);
        public WrResultSet GetResultSet(tpdResultsPeriod a0, object a1, object a2, object a3, object a4) { var s = (WrResultSet)W1(typeof(WrResultSet)); if (s != null) s.Period = a0; return s; }
        public PlantSchedule GetSchedule(object a0) => (PlantSchedule)Nth(typeof(PlantSchedule), a0);
        public int GetScheduleCount() => Count(typeof(PlantSchedule));
        public int GetSimEndHour() => Get<int>("SimEndHour");
        public int GetSimPrecondHours() => Get<int>("SimPrecondHours");
        public int GetSimStartHour() => Get<int>("SimStartHour");
        public int GetStartHour() => Get<int>("StartHour");
        public TSDData GetTSDData(object a0) => (TSDData)Nth(typeof(TSDData), a0);
        public int GetTSDDataCount() => Count(typeof(TSDData));
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
    }

    public class Exchanger : SystemComponent
    {
        public object BypassFactor { get => Any("BypassFactor"); }
        public object Duty { get => Any("Duty"); }
        public object ElectricalLoad { get => Any("ElectricalLoad"); }
        public object ExchCalcType { get => Any("ExchCalcType"); }
        public object ExchLatType { get => Any("ExchLatType"); }
        public object Flags { get => Any("Flags"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public string GetFullName() => FullName();
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object LatentEfficiency { get => Any("LatentEfficiency"); }
        public object SensibleEfficiency { get => Any("SensibleEfficiency"); }
        public object Setpoint { get => Any("Setpoint"); }
        public object SetpointMethod { get => Any("SetpointMethod"); }
    }

    public class Fan : SystemComponent
    {
        public object Capacity { get => Any("Capacity"); }
        public SizedFlowVariable DesignFlowRate { get => Obj<SizedFlowVariable>("DesignFlowRate"); }
        public object DesignFlowType { get => Any("DesignFlowType"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public ElectricalGroup GetElectricalGroup(object a0) => (ElectricalGroup)Nth(typeof(ElectricalGroup), a0);
        public string GetFullName() => FullName();
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public double HeatGainFactor { get => Get<double>("HeatGainFactor"); set => Put("HeatGainFactor", value); }
        public SizedFlowVariable MinimumFlowRate { get => Obj<SizedFlowVariable>("MinimumFlowRate"); }
        public object MinimumFlowType { get => Any("MinimumFlowType"); }
        public object OverallEfficiency { get => Any("OverallEfficiency"); }
        public object Pressure { get => Any("Pressure"); }
    }

    public class FanCoilUnit : ZoneComponent
    {
        public object CoolingDuty { get => Any("CoolingDuty"); }
        public object DesignFlowRate { get => Any("DesignFlowRate"); }
        public object DesignFlowType { get => Any("DesignFlowType"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object HeatingDuty { get => Any("HeatingDuty"); }
    }

    public class fluid : TpdObject
    {
        public double Density { get => Get<double>("Density"); set => Put("Density", value); }
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public double FreezingPoint { get => Get<double>("FreezingPoint"); set => Put("FreezingPoint", value); }
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public double SpecificHeatCapacity { get => Get<double>("SpecificHeatCapacity"); set => Put("SpecificHeatCapacity", value); }
    }

    public class FuelGroup : PlantGroup
    {
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
    }

    public class FuelSource : TpdObject
    {
        public TariffProfileData AddTariffProfileConsumption() => (TariffProfileData)Add(typeof(TariffProfileData));
        public TariffProfileData AddTariffProfileDemand() => (TariffProfileData)Add(typeof(TariffProfileData));
        public double CO2Factor { get => Get<double>("CO2Factor"); set => Put("CO2Factor", value); }
        public float CustomerMonthlyCharge { get => Get<float>("CustomerMonthlyCharge"); set => Put("CustomerMonthlyCharge", value); }
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public float Discount { get => Get<float>("Discount"); set => Put("Discount", value); }
        public int Electrical { get => Get<int>("Electrical"); set => Put("Electrical", value); }
        public float FuelCostAdjustment { get => Get<float>("FuelCostAdjustment"); set => Put("FuelCostAdjustment", value); }
        public PlantComponent GetComponent(object a0) => (PlantComponent)Nth(typeof(PlantComponent), a0);
        public int GetComponentCount() => Count(typeof(PlantComponent));
        public EnergyCentre GetEnergyCentre() => Obj<EnergyCentre>("EnergyCentre");
        public float GetHourlyValue(object a0) => (float)At("HourlyValue", a0);
        public float GetYearlyValue(object a0) => (float)At("YearlyValue", a0);
        public global::System.Array GetYearlyValues() => OneBased(Series("YearlyValue"));
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public double OffPeakCost { get => Get<double>("OffPeakCost"); set => Put("OffPeakCost", value); }
        public double PeakCost { get => Get<double>("PeakCost"); set => Put("PeakCost", value); }
        public void RemoveTariffProfileConsumption(object a0) => RemoveKid((TpdObject)a0);
        public void RemoveTariffProfileDemand(object a0) => RemoveKid((TpdObject)a0);
        public PlantSchedule Schedule { get => Obj<PlantSchedule>("Schedule"); set => Put("Schedule", value); }
        public void SetHourlyValue(object a0, object a1) => SetAt("HourlyValue", a0, a1);
        public void SetYearlyValue(object a0, object a1) => SetAt("YearlyValue", a0, a1);
        public tpdTimeOfUseType TimeOfUseType { get => Get<tpdTimeOfUseType>("TimeOfUseType"); set => Put("TimeOfUseType", value); }
    }

    public class GroundSource : PlantComponent
    {
        public double Bhdiameter { get => Get<double>("Bhdiameter"); }
        public double Bhlength { get => Get<double>("Bhlength"); }
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public string GetFullName() => FullName();
        public double GfunctionReferenceRatio { get => Get<double>("GfunctionReferenceRatio"); set => Put("GfunctionReferenceRatio", value); }
        public double GroundConductivity { get => Get<double>("GroundConductivity"); }
        public double GroundDensity { get => Get<double>("GroundDensity"); }
        public double GroundHeatCapacity { get => Get<double>("GroundHeatCapacity"); }
        public double GroundTemp { get => Get<double>("GroundTemp"); }
        public double GroutConductivity { get => Get<double>("GroutConductivity"); }
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public double NumBoreholes { get => Get<double>("NumBoreholes"); }
        public double PipeConductivity { get => Get<double>("PipeConductivity"); }
        public double PipeInDiameter { get => Get<double>("PipeInDiameter"); }
        public double PipeOutDiameter { get => Get<double>("PipeOutDiameter"); }
    }

    public class Junction : SystemComponent
    {
    }

    public class GroupJunction : Junction
    {
    }

    public class HeatExchanger : PlantComponent
    {
        public int BypassPosition { get => Get<int>("BypassPosition"); }
        public double Capacity1 { get => Get<double>("Capacity1"); }
        public double Capacity2 { get => Get<double>("Capacity2"); }
        public double DesignPressureDrop1 { get => Get<double>("DesignPressureDrop1"); }
        public double DesignPressureDrop2 { get => Get<double>("DesignPressureDrop2"); }
        public ProfileData Efficiency { get => Obj<ProfileData>("Efficiency"); }
        public object ExchCalcType { get => Any("ExchCalcType"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public ProfileData Setpoint { get => Obj<ProfileData>("Setpoint"); }
        public ProfileData Setpoint2 { get => Obj<ProfileData>("Setpoint2"); }
        public int SetpointPosition { get => Get<int>("SetpointPosition"); }
    }

    public class HeatingCoil : SystemComponent
    {
        public object Duty { get => Any("Duty"); }
        public object DutyFraction { get => Any("DutyFraction"); }
        public object DutyType { get => Any("DutyType"); }
        public object Efficiency { get => Any("Efficiency"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public DesignConditionLoad GetDesignCondition(object a0) => (DesignConditionLoad)DesignOwner().Nth(typeof(DesignConditionLoad), a0);
        public int GetDesignConditionCount() => DesignOwner().Count(typeof(DesignConditionLoad));
        public string GetFullName() => FullName();
        public HeatingGroup GetHeatingGroup() => Obj<HeatingGroup>("HeatingGroup");
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public ProfileData MaximumOffcoil { get => Obj<ProfileData>("MaximumOffcoil"); }
        public object Setpoint { get => Any("Setpoint"); }
    }

    public class HeatingGroup : PlantGroup
    {
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public double MinimumReturnTemp { get => Get<double>("MinimumReturnTemp"); }
        public string Name { get => Get<string>("Name"); }
        public object VariableFlowCapacity { get => Any("VariableFlowCapacity"); }
    }

    public class HeatPump : PlantComponent
    {
        public ProfileData AncillaryLoad { get => Obj<ProfileData>("AncillaryLoad"); }
        public double Capacity { get => Get<double>("Capacity"); }
        public object CoolingCapacity { get => Any("CoolingCapacity"); }
        public double DesignDeltaT { get => Get<double>("DesignDeltaT"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object HeatingCapacity { get => Any("HeatingCapacity"); }
        public ProfileData MotorEfficiency { get => Obj<ProfileData>("MotorEfficiency"); }
        public string Name { get => Get<string>("Name"); }
        public double StandbyPower { get => Get<double>("StandbyPower"); }
    }

    public class HorizontalGHE : PlantComponent
    {
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public string GetFullName() => FullName();
        public double GroundConductivity { get => Get<double>("GroundConductivity"); }
        public double GroundDensity { get => Get<double>("GroundDensity"); }
        public double GroundHeatCap { get => Get<double>("GroundHeatCap"); }
        public double GroundSolarReflectance { get => Get<double>("GroundSolarReflectance"); }
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public double PipeConductivity { get => Get<double>("PipeConductivity"); }
        public double PipeDepth { get => Get<double>("PipeDepth"); }
        public double PipeDiamIn { get => Get<double>("PipeDiamIn"); }
        public double PipeDiamOut { get => Get<double>("PipeDiamOut"); }
        public double PipeLength { get => Get<double>("PipeLength"); }
        public double PipeSeparation { get => Get<double>("PipeSeparation"); }
    }

    public class IceStorageChiller : PlantComponent
    {
        public ProfileData AncillaryLoad { get => Obj<ProfileData>("AncillaryLoad"); }
        public double Capacity1 { get => Get<double>("Capacity1"); }
        public double Capacity2 { get => Get<double>("Capacity2"); }
        public ProfileData CondenserFanLoad { get => Obj<ProfileData>("CondenserFanLoad"); }
        public double DesignDeltaT1 { get => Get<double>("DesignDeltaT1"); }
        public double DesignDeltaT2 { get => Get<double>("DesignDeltaT2"); }
        public double DesignPressureDrop1 { get => Get<double>("DesignPressureDrop1"); }
        public double DesignPressureDrop2 { get => Get<double>("DesignPressureDrop2"); }
        public object Duty { get => Any("Duty"); }
        public ProfileData Efficiency { get => Obj<ProfileData>("Efficiency"); }
        public string GetFullName() => FullName();
        public PlantSchedule GetIceCoolingSchedule() => Obj<PlantSchedule>("IceCoolingSchedule");
        public PlantSchedule GetIceMakingSchedule() => Obj<PlantSchedule>("IceMakingSchedule");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object IceCapacity { get => Any("IceCapacity"); }
        public ProfileData IceMakingEfficiency { get => Obj<ProfileData>("IceMakingEfficiency"); }
        public double IceMeltChillerFraction { get => Get<double>("IceMeltChillerFraction"); }
        public double InitialIceReserve { get => Get<double>("InitialIceReserve"); }
        public int IsWaterSource { get => Get<int>("IsWaterSource"); set => Put("IsWaterSource", value); }
        public int LossesInSizing { get => Get<int>("LossesInSizing"); set => Put("LossesInSizing", value); }
        public ProfileData MotorEfficiency { get => Obj<ProfileData>("MotorEfficiency"); }
        public string Name { get => Get<string>("Name"); }
    }

    public class ProfileData : TpdObject
    {
        public int GetModifierCount() => Count(typeof(ProfileDataModifierHourly));
        public double Value { get => Get<double>("Value"); set => Put("Value", value); }
    }

    public class ISizedVariable : ProfileData
    {
        public tpdSizedVariable Type { get => Get<tpdSizedVariable>("Type"); set => Put("Type", value); }
    }

    public class LoadComponent : SystemComponent
    {
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public ProfileData Load { get => Obj<ProfileData>("Load"); }
    }

    public class MultiBoiler : PlantComponent
    {
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignDeltaT { get => Get<double>("DesignDeltaT"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public SizedVariable Duty { get => Obj<SizedVariable>("Duty"); }
        public ProfileData GetBoilerAncillaryLoad(object a0) => (ProfileData)Member("BoilerAncillaryLoad" + a0);
        public ProfileData GetBoilerEfficiency(object a0) => (ProfileData)Member("BoilerEfficiency" + a0);
        public double GetBoilerPercentage(object a0) => At("BoilerPercentage", a0);
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public string Name { get => Get<string>("Name"); }
        public tpdBoilerSequence Sequence { get => Get<tpdBoilerSequence>("Sequence"); }
    }

    public class MultiChiller : PlantComponent
    {
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignDeltaT { get => Get<double>("DesignDeltaT"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public SizedVariable Duty { get => Obj<SizedVariable>("Duty"); }
        public ProfileData GetChillerCondenserFanLoad(object a0) => (ProfileData)Member("ChillerCondenserFanLoad" + a0);
        public ProfileData GetChillerEfficiency(object a0) => (ProfileData)Member("ChillerEfficiency" + a0);
        public double GetChillerPercentage(object a0) => At("ChillerPercentage", a0);
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public string Name { get => Get<string>("Name"); }
        public tpdBoilerSequence Sequence { get => Get<tpdBoilerSequence>("Sequence"); }
    }

    public class Optimiser : SystemComponent
    {
        public object Capacity { get => Any("Capacity"); }
        public SizedFlowVariable DesignFlowRate { get => Obj<SizedFlowVariable>("DesignFlowRate"); }
        public object DesignFlowType { get => Any("DesignFlowType"); }
        public object DesignPressureDrop { get => Any("DesignPressureDrop"); }
        public object Flags { get => Any("Flags"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public string GetFullName() => FullName();
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public SizedFlowVariable MinFreshAirRate { get => Obj<SizedFlowVariable>("MinFreshAirRate"); }
        public object MinFreshAirType { get => Any("MinFreshAirType"); }
        public object MinimumFlowRate { get => Any("MinimumFlowRate"); }
        public object MinimumFlowType { get => Any("MinimumFlowType"); }
        public object ScheduleMode { get => Any("ScheduleMode"); }
        public object Setpoint { get => Any("Setpoint"); }
    }

    public class Pipe : TpdObject
    {
        public void AddNode(object a0, object a1) => AddNodeAt(a0, a1);
        public double DesignFlowRate { get => Get<double>("DesignFlowRate"); set => Put("DesignFlowRate", value); }
        public PlantComponent GetDownstreamComponent() => Obj<PlantComponent>("DownstreamComponent");
        public int GetDownstreamComponentPort() => Get<int>("DownstreamComponentPort");
        public float GetFlowRate(object a0) => (float)At("FlowRate", a0);
        public fluid GetFluid() => Obj<fluid>("Fluid");
        public PlantComponentGroup GetGroup() => Obj<PlantComponentGroup>("Group");
        public int GetNodeCount() => Series("NodePosX").Length;
        public int GetNodePosX(object a0) => (int)At("NodePosX", a0);
        public int GetNodePosY(object a0) => (int)At("NodePosY", a0);
        public PlantRoom GetPlantRoom() => Obj<PlantRoom>("PlantRoom");
        public float GetPressure(object a0) => (float)At("Pressure", a0);
        public double[] GetResultsDataFromSystems(int a0, tpdResultsPeriod a1, tpdCombinerType a2) => Periods.Combine(Doc.Hourly(El, a0), a1, a2);
        public PlantSensorArc GetSensorArc(object a0) => (PlantSensorArc)Nth(typeof(PlantSensorArc), a0);
        public int GetSensorArcCount() => Count(typeof(PlantSensorArc));
        public float GetTemp(object a0) => (float)At("Temp", a0);
        public global::System.Array GetTempHourly() => OneBased(Doc.Hourly(El, 3));
        public PlantComponent GetUpstreamComponent() => Obj<PlantComponent>("UpstreamComponent");
        public int GetUpstreamComponentPort() => Get<int>("UpstreamComponentPort");
        public void SetFlowRate(object a0, object a1) => SetAt("FlowRate", a0, a1);
        public void SetFluid(fluid a0) => Put("Fluid", a0);
        public void SetPressure(object a0, object a1) => SetAt("Pressure", a0, a1);
        public void SetTemp(object a0, object a1) => SetAt("Temp", a0, a1);
    }

    public class PipeLossComponent : PlantComponent
    {
        public ProfileData AmbTemp { get => Obj<ProfileData>("AmbTemp"); }
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public string GetFullName() => FullName();
        public double GrConductivity { get => Get<double>("GrConductivity"); }
        public double GrDensity { get => Get<double>("GrDensity"); }
        public double GrHeatCapacity { get => Get<double>("GrHeatCapacity"); }
        public double GrTemp { get => Get<double>("GrTemp"); }
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public double InsConductivity { get => Get<double>("InsConductivity"); }
        public double InsThickness { get => Get<double>("InsThickness"); }
        public bool IsUnderground { get => Get<bool>("IsUnderground"); }
        public double length { get => Get<double>("length"); }
        public double PipeConductivity { get => Get<double>("PipeConductivity"); }
        public double PipeDiamIn { get => Get<double>("PipeDiamIn"); }
        public double PipeDiamOut { get => Get<double>("PipeDiamOut"); }
    }

    public class PlantCalendar : TpdObject
    {
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public PlantDayType GetDay(object a0) => (PlantDayType)Nth(typeof(PlantDayType), (int)At("Day", a0));
        public PlantDayType GetDayType(object a0) => (PlantDayType)Nth(typeof(PlantDayType), a0);
        public int GetDayTypeCount() => Count(typeof(PlantDayType));
        public EnergyCentre GetEnergyCentre() => Obj<EnergyCentre>("EnergyCentre");
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public int StartDay { get => Get<int>("StartDay"); set => Put("StartDay", value); }
    }

    public class PlantComponentGroup : PlantComponent
    {
        public PlantComponent GetComponent(object a0) => (PlantComponent)Nth(typeof(PlantComponent), a0);
        public int GetComponentCount() => Count(typeof(PlantComponent));
    }

    public class PlantControlArc : TpdObject
    {
        public void AddNode(object a0, object a1) => AddNodeAt(a0, a1);
        public int ControlPort { get => Get<int>("ControlPort"); set => Put("ControlPort", value); }
        public PlantController GetChainController() => Obj<PlantController>("ChainController");
        public PlantComponent GetComponent() => Obj<PlantComponent>("Component");
        public PlantController GetController() => Obj<PlantController>("Controller");
        public PlantComponentGroup GetGroup() => Obj<PlantComponentGroup>("Group");
        public int GetNodeCount() => Series("NodePosX").Length;
        public int GetNodePosX(object a0) => (int)At("NodePosX", a0);
        public int GetNodePosY(object a0) => (int)At("NodePosY", a0);
    }

    public class PlantController : TpdObject
    {
        public PlantControlArc AddChainArc(PlantController a0) { var a = Add(typeof(PlantControlArc)); a.Put("ChainController", a0); return (PlantControlArc)a; }
        public PlantControlArc AddControlArc(PlantComponent a0) { var a = Add(typeof(PlantControlArc)); a.Put("Component", a0); return (PlantControlArc)a; }
        public void AddDayType(PlantDayType a0) => AddRef((TpdObject)a0);
        public PlantSensorArc AddSensorArc(Pipe a0) { var a = Add(typeof(PlantSensorArc)); a.Put("Pipe", a0); return (PlantSensorArc)a; }
        public PlantSensorArc AddSensorArcToComponent(PlantComponent a0, object a1) { var a = Add(typeof(PlantSensorArc)); a.Put("Component", a0); a.Put("SensorPort", a1); return (PlantSensorArc)a; }
        public double Band { get => Get<double>("Band"); set => Put("Band", value); }
        public string Code { get => Get<string>("Code"); set => Put("Code", value); }
        public tpdControlType ControlType { get => Get<tpdControlType>("ControlType"); set => Put("ControlType", value); }
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public int Flags { get => Get<int>("Flags"); set => Put("Flags", value); }
        public PlantControlArc GetChainArc(object a0) => (PlantControlArc)Nth(typeof(PlantControlArc), a0);
        public int GetChainArcCount() => Count(typeof(PlantControlArc));
        public PlantControlArc GetControlArc(object a0) => (PlantControlArc)Nth(typeof(PlantControlArc), a0);
        public int GetControlArcCount() => Count(typeof(PlantControlArc));
        public PlantDayType GetDayType(object a0) => (PlantDayType)Nth(typeof(PlantDayType), a0);
        public int GetDayTypeCount() => Count(typeof(PlantDayType));
        public PlantComponentGroup GetGroup() => Obj<PlantComponentGroup>("Group");
        public PlantRoom GetPlantRoom() => Obj<PlantRoom>("PlantRoom");
        public TasPosition GetPosition() => Position();
        public ControllerProfileData GetProfile() => Obj<ControllerProfileData>("Profile");
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public PlantSensorArc GetSensorArc(object a0) => (PlantSensorArc)Nth(typeof(PlantSensorArc), a0);
        public int GetSensorArcCount() => Count(typeof(PlantSensorArc));
        public ControllerProfileData GetSetbackProfile() => Obj<ControllerProfileData>("SetbackProfile");
        public double Gradient { get => Get<double>("Gradient"); set => Put("Gradient", value); }
        public double Max { get => Get<double>("Max"); set => Put("Max", value); }
        public double Min { get => Get<double>("Min"); set => Put("Min", value); }
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public void RemoveDayType(PlantDayType a0) => RemoveKid((TpdObject)a0);
        public void RemoveSchedule() => Put("Schedule", null);
        public PlantSensorArc SensorArc1 { get => Obj<PlantSensorArc>("SensorArc1"); set => Put("SensorArc1", value); }
        public PlantSensorArc SensorArc2 { get => Obj<PlantSensorArc>("SensorArc2"); set => Put("SensorArc2", value); }
        public tpdSensorPresetType SensorPresetType { get => Get<tpdSensorPresetType>("SensorPresetType"); set => Put("SensorPresetType", value); }
        public tpdSensorType SensorType { get => Get<tpdSensorType>("SensorType"); set => Put("SensorType", value); }
        public double SetbackBand { get => Get<double>("SetbackBand"); set => Put("SetbackBand", value); }
        public double SetbackGradient { get => Get<double>("SetbackGradient"); set => Put("SetbackGradient", value); }
        public double SetbackMax { get => Get<double>("SetbackMax"); set => Put("SetbackMax", value); }
        public double SetbackMin { get => Get<double>("SetbackMin"); set => Put("SetbackMin", value); }
        public double SetbackSetpoint { get => Get<double>("SetbackSetpoint"); set => Put("SetbackSetpoint", value); }
        public double Setpoint { get => Get<double>("Setpoint"); set => Put("Setpoint", value); }
        public void SetPosition(object a0, object a1) { Put("PosX", a0); Put("PosY", a1); }
        public void SetSchedule(PlantSchedule a0) => Put("Schedule", a0);
    }

    public class PlantDayType : TpdObject
    {
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public PlantCalendar GetCalendar() => (PlantCalendar)W1(typeof(PlantCalendar));
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
    }

    public class PlantJunction : PlantComponent
    {
    }

    public class PlantGroupJunction : PlantJunction
    {
    }

    public class PlantLabel : TpdObject
    {
        public PlantComponent GetComponent() => Obj<PlantComponent>("Component");
        public PlantController GetController() => Obj<PlantController>("Controller");
        public tpdDirection GetDirection() => Get<tpdDirection>("Direction");
        public int GetHeight() => Get<int>("Height");
        public Pipe GetPipe() => Obj<Pipe>("Pipe");
        public PlantRoom GetPlantRoom() => Obj<PlantRoom>("PlantRoom");
        public TasPosition GetPosition() => Position();
        public int GetWidth() => Get<int>("Width");
        public string Label { get => Get<string>("Label"); set => Put("Label", value); }
        public void SetDirection(tpdDirection a0) => Put("Direction", a0);
        public void SetPosition(object a0, object a1) { Put("PosX", a0); Put("PosY", a1); }
        public void SetSize(object a0, object a1) { Put("Width", a0); Put("Height", a1); }
    }

    public class PlantRoom : TpdObject
    {
        public AbsorptionChiller AddAbsorptionChiller() => (AbsorptionChiller)Add(typeof(AbsorptionChiller));
        public AirSourceHeatPump AddAirSourceHeatPump() => (AirSourceHeatPump)Add(typeof(AirSourceHeatPump));
        public BoilerPlant AddBoiler() => (BoilerPlant)Add(typeof(BoilerPlant));
        public Chiller AddChiller() => (Chiller)Add(typeof(Chiller));
        public CHP AddChp() => (CHP)Add(typeof(CHP));
        public PlantController AddController() => (PlantController)Add(typeof(PlantController));
        public CoolingGroup AddCoolingGroup() => (CoolingGroup)Add(typeof(CoolingGroup));
        public CoolingTower AddCoolingTower() => (CoolingTower)Add(typeof(CoolingTower));
        public DHWGroup AddDHWGroup() => (DHWGroup)Add(typeof(DHWGroup));
        public DryCooler AddDryCooler() => (DryCooler)Add(typeof(DryCooler));
        public ElectricalGroup AddElectricalGroup() => (ElectricalGroup)Add(typeof(ElectricalGroup));
        public FuelGroup AddFuelGroup() => (FuelGroup)Add(typeof(FuelGroup));
        public GroundSource AddGroundSource() => (GroundSource)Add(typeof(GroundSource));
        public PlantComponentGroup AddGroup(object a0, object a1) => (PlantComponentGroup)Add(typeof(PlantComponentGroup));
        public HeatExchanger AddHeatExchanger() => (HeatExchanger)Add(typeof(HeatExchanger));
        public HeatingGroup AddHeatingGroup() => (HeatingGroup)Add(typeof(HeatingGroup));
        public HeatPump AddHeatPump() => (HeatPump)Add(typeof(HeatPump));
        public HorizontalGHE AddHorizontalGHE() => (HorizontalGHE)Add(typeof(HorizontalGHE));
        public IceStorageChiller AddIceStorageChiller() => (IceStorageChiller)Add(typeof(IceStorageChiller));
        public PlantJunction AddJunction() => (PlantJunction)Add(typeof(PlantJunction));
        public MultiBoiler AddMultiBoiler() => (MultiBoiler)Add(typeof(MultiBoiler));
        public MultiChiller AddMultiChiller() => (MultiChiller)Add(typeof(MultiChiller));
        public Pipe AddPipe(PlantComponent a0, object a1, PlantComponent a2, object a3) { var p = Add(typeof(Pipe)); p.Put("UpstreamComponent", a0); p.Put("UpstreamComponentPort", a1); p.Put("DownstreamComponent", a2); p.Put("DownstreamComponentPort", a3); return (Pipe)p; }
        public PipeLossComponent AddPipeLossComponent() => (PipeLossComponent)Add(typeof(PipeLossComponent));
        public Pump AddPump() => (Pump)Add(typeof(Pump));
        public PVPanel AddPVPanel() => (PVPanel)Add(typeof(PVPanel));
        public RefrigerantGroup AddRefrigerantGroup() => (RefrigerantGroup)Add(typeof(RefrigerantGroup));
        public SlinkyCoil AddSlinkyCoil() => (SlinkyCoil)Add(typeof(SlinkyCoil));
        public SolarPanel AddSolarPanel() => (SolarPanel)Add(typeof(SolarPanel));
        public SteamGroup AddSteamGroup() => (SteamGroup)Add(typeof(SteamGroup));
        public SurfaceWaterExchanger AddSurfaceWaterExchanger() => (SurfaceWaterExchanger)Add(typeof(SurfaceWaterExchanger));
        public System AddSystem() => (System)Add(typeof(System));
        public Tank AddTank() => (Tank)Add(typeof(Tank));
        public Valve AddValve() => (Valve)Add(typeof(Valve));
        public WaterSourceChiller AddWaterSourceChiller() => (WaterSourceChiller)Add(typeof(WaterSourceChiller));
        public WaterToWaterHeatPump AddWaterToWaterHeatPump() => (WaterToWaterHeatPump)Add(typeof(WaterToWaterHeatPump));
        public WindTurbine AddWindTurbine() => (WindTurbine)Add(typeof(WindTurbine));
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public void GenerateSystemSchedules() => throw NoEngineError();
        public int GetBitmap(string a0) => Outputs.Diagram(this, a0);
        public PlantComponent GetComponent(object a0) => (PlantComponent)Nth(typeof(PlantComponent), a0);
        public int GetComponentCount() => Count(typeof(PlantComponent));
        public PlantController GetController(object a0) => (PlantController)Nth(typeof(PlantController), a0);
        public int GetControllerCount() => Count(typeof(PlantController));
        public CoolingGroup GetCoolingGroup(object a0) => (CoolingGroup)Nth(typeof(CoolingGroup), a0);
        public int GetCoolingGroupCount() => Count(typeof(CoolingGroup));
        public DHWGroup GetDHWGroup(object a0) => (DHWGroup)Nth(typeof(DHWGroup), a0);
        public int GetDHWGroupCount() => Count(typeof(DHWGroup));
        public ElectricalGroup GetElectricalGroup(object a0) => (ElectricalGroup)Nth(typeof(ElectricalGroup), a0);
        public int GetElectricalGroupCount() => Count(typeof(ElectricalGroup));
        public EnergyCentre GetEnergyCentre() => Obj<EnergyCentre>("EnergyCentre");
        public FuelGroup GetFuelGroup(object a0) => (FuelGroup)Nth(typeof(FuelGroup), a0);
        public int GetFuelGroupCount() => Count(typeof(FuelGroup));
        public HeatingGroup GetHeatingGroup(object a0) => (HeatingGroup)Nth(typeof(HeatingGroup), a0);
        public int GetHeatingGroupCount() => Count(typeof(HeatingGroup));
        public PlantLabel GetLabel(object a0) => (PlantLabel)Nth(typeof(PlantLabel), a0);
        public int GetLabelCount() => Count(typeof(PlantLabel));
        public Pipe GetPipe(object a0) => (Pipe)Nth(typeof(Pipe), a0);
        public int GetPipeCount() => Count(typeof(Pipe));
        public RefrigerantGroup GetRefrigerantGroup(object a0) => (RefrigerantGroup)Nth(typeof(RefrigerantGroup), a0);
        public int GetRefrigerantGroupCount() => Count(typeof(RefrigerantGroup));
        public tpdSimulationData GetSimulationData() => Get<tpdSimulationData>("SimulationData");
        public SteamGroup GetSteamGroup(object a0) => (SteamGroup)Nth(typeof(SteamGroup), a0);
        public int GetSteamGroupCount() => Count(typeof(SteamGroup));
        public System GetSystem(object a0) => (System)Nth(typeof(System), a0);
        public int GetSystemCount() => Count(typeof(System));
        public string GUID() => GUIDValue;
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public void RemoveSystem(object a0) => RemoveKid((TpdObject)a0);
        /// <summary>
        /// In this stub nothing is simulated and NoEngine's text comes back, whatever hours and
        /// window are passed. The host library's Simulate runs the plant room's simulation.
        /// </summary>
        public string Simulate(int a0, int a1, int a2) => NoEngine();
    }

    public class PlantSchedule : TpdObject
    {
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public int FunctionLoads { get => Get<int>("FunctionLoads"); set => Put("FunctionLoads", value); }
        public tpdScheduleFunctionType FunctionType { get => Get<tpdScheduleFunctionType>("FunctionType"); set => Put("FunctionType", value); }
        public EnergyCentre GetEnergyCentre() => Obj<EnergyCentre>("EnergyCentre");
        public int GetNumMonthlyOperableHours(object a0) => (int)At("NumMonthlyOperableHours", a0);
        public int GetNumOperableHours() => Get<int>("NumOperableHours");
        public PlantScheduleDay GetScheduleDay(object a0) => (PlantScheduleDay)Nth(typeof(PlantScheduleDay), a0);
        public int GetScheduleDayCount() => Count(typeof(PlantScheduleDay));
        public int GetYearlyValue(object a0) => (int)At("YearlyValue", a0);
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public void SetYearlyValue(object a0, object a1) => SetAt("YearlyValue", a0, a1);
        public void SetYearlyValues(object a0) => PutSeries("YearlyValue", ((global::System.Collections.IEnumerable)a0).Cast<object>().Select(v => Convert.ToDouble(v)));
        public tpdScheduleType Type { get => Get<tpdScheduleType>("Type"); set => Put("Type", value); }
    }

    public class PlantScheduleDay : TpdObject
    {
        public PlantDayType GetDayType() => Obj<PlantDayType>("DayType");
        public int GetHourlyValue(object a0) => (int)At("HourlyValue", a0);
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public void SetHourlyValue(object a0, object a1) => SetAt("HourlyValue", a0, a1);
    }

    public class PlantSensorArc : TpdObject
    {
        public void AddNode(object a0, object a1) => AddNodeAt(a0, a1);
        public PlantComponent GetComponent() => Obj<PlantComponent>("Component");
        public PlantController GetController() => Obj<PlantController>("Controller");
        public int GetNodeCount() => Series("NodePosX").Length;
        public int GetNodePosX(object a0) => (int)At("NodePosX", a0);
        public int GetNodePosY(object a0) => (int)At("NodePosY", a0);
        public Pipe GetPipe() => Obj<Pipe>("Pipe");
        public int SensorPort { get => Get<int>("SensorPort"); set => Put("SensorPort", value); }
    }

    public class ProfileDataModifierCurve : TpdObject
    {
    }

    public class ProfileDataModifierHourly : TpdObject
    {
    }

    public class ProfileDataModifierHourlyDay : TpdObject
    {
        public PlantDayType GetDayType() => Obj<PlantDayType>("DayType");
        public ProfileDataModifierHourly GetModifier() => Obj<ProfileDataModifierHourly>("Modifier");
        public double GetValue(object a0) => At("Value", a0);
        public void SetValue(object a0, object a1) => SetAt("Value", a0, a1);
    }

    public class ProfileDataModifierLua : TpdObject
    {
    }

    public class ProfileDataModifierSchedule : TpdObject
    {
    }

    public class ProfileDataModifierTable : TpdObject
    {
        public int Extrapolate { get => Get<int>("Extrapolate"); set => Put("Extrapolate", value); }
    }

    public class ProfileDataModifierYearly : TpdObject
    {
    }

    public class Pump : PlantComponent
    {
        public object ControlType { get => Any("ControlType"); }
        public object DesignFlowRate { get => Any("DesignFlowRate"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public string GetFullName() => FullName();
        public Pipe GetOutputPipe(int a0, int a1) => (Pipe)Joined<Pipe>(false, a0).Skip(a1 - 1).FirstOrDefault();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public string Name { get => Get<string>("Name"); }
        public ProfileData OverallEfficiency { get => Obj<ProfileData>("OverallEfficiency"); }
        public object Pressure { get => Any("Pressure"); }
    }

    public class PVPanel : PlantComponent
    {
        public double DeratingFactor { get => Get<double>("DeratingFactor"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public ProfileData InverterEfficiency { get => Obj<ProfileData>("InverterEfficiency"); }
        public SizedVariable InverterSize { get => Obj<SizedVariable>("InverterSize"); }
        public double MinIrradiance { get => Get<double>("MinIrradiance"); }
        public double OutputAtSTC { get => Get<double>("OutputAtSTC"); }
        public ProfileData PanelEfficiency { get => Obj<ProfileData>("PanelEfficiency"); }
        public double PowerTempCoeff { get => Get<double>("PowerTempCoeff"); }
        public object UseSTC { get => Any("UseSTC"); }
    }

    public class Radiator : ZoneComponent
    {
        public object Duty { get => Any("Duty"); }
        public object Efficiency { get => Any("Efficiency"); }
        public string GetFullName() => FullName();
        public HeatingGroup GetHeatingGroup() => Obj<HeatingGroup>("HeatingGroup");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
    }

    public class RefrigerantGroup : PlantGroup
    {
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public ProfileData PipeLength { get => Obj<ProfileData>("PipeLength"); }
    }

    public class SensorArc : TpdObject
    {
        public void AddNode(object a0, object a1) => AddNodeAt(a0, a1);
        public SystemComponent GetComponent() => Obj<SystemComponent>("Component");
        public Controller GetController() => Obj<Controller>("Controller");
        public Duct GetDuct() => Obj<Duct>("Duct");
        public int GetNodeCount() => Series("NodePosX").Length;
        public int GetNodePosX(object a0) => (int)At("NodePosX", a0);
        public int GetNodePosY(object a0) => (int)At("NodePosY", a0);
        public int SensorPort { get => Get<int>("SensorPort"); set => Put("SensorPort", value); }
    }

    public class SizedVariable : ISizedVariable
    {
    }

    public class SizedFlowVariable : SizedVariable
    {
        public void AddDesignCondition(DesignConditionLoad a0) => AddRef((TpdObject)a0);
        public DesignConditionLoad GetDesignCondition(object a0) => (DesignConditionLoad)Nth(typeof(DesignConditionLoad), a0);
        public int GetDesignConditionCount() => Count(typeof(DesignConditionLoad));
        public tpdSizeFlowMethod Method { get => Get<tpdSizeFlowMethod>("Method"); set => Put("Method", value); }
        public void RemoveDesignCondition(DesignConditionLoad a0) => RemoveKid((TpdObject)a0);
        public double SizeFraction { get => Get<double>("SizeFraction"); set => Put("SizeFraction", value); }
        public double SizeValue1 { get => Get<double>("SizeValue1"); set => Put("SizeValue1", value); }
        public double SizeValue2 { get => Get<double>("SizeValue2"); set => Put("SizeValue2", value); }
    }

    public class SlinkyCoil : PlantComponent
    {
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public string GetFullName() => FullName();
        public double GroundConductivity { get => Get<double>("GroundConductivity"); }
        public double GroundDensity { get => Get<double>("GroundDensity"); }
        public double GroundHeatCap { get => Get<double>("GroundHeatCap"); }
        public double GroundSolarReflectance { get => Get<double>("GroundSolarReflectance"); }
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object IsUprightCoil { get => Any("IsUprightCoil"); }
        public double LoopHeight { get => Get<double>("LoopHeight"); }
        public double LoopPitch { get => Get<double>("LoopPitch"); }
        public double LoopWidth { get => Get<double>("LoopWidth"); }
        public double PipeConductivity { get => Get<double>("PipeConductivity"); }
        public double PipeDiamIn { get => Get<double>("PipeDiamIn"); }
        public double PipeDiamOut { get => Get<double>("PipeDiamOut"); }
        public double TrenchDepth { get => Get<double>("TrenchDepth"); }
        public double TrenchLength { get => Get<double>("TrenchLength"); }
    }

    public class SolarPanel : PlantComponent
    {
        public double AlphaOne { get => Get<double>("AlphaOne"); }
        public double AlphaTwo { get => Get<double>("AlphaTwo"); }
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignFlowPerM2 { get => Get<double>("DesignFlowPerM2"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public double EtaZero { get => Get<double>("EtaZero"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object NoNegativeLoad { get => Any("NoNegativeLoad"); }
    }

    public class SprayHumidifier : SystemComponent
    {
        public object Effectiveness { get => Any("Effectiveness"); }
        public object ElectricalLoad { get => Any("ElectricalLoad"); }
        public object Flags { get => Any("Flags"); }
        public DesignConditionLoad GetDesignCondition(object a0) => (DesignConditionLoad)DesignOwner().Nth(typeof(DesignConditionLoad), a0);
        public int GetDesignConditionCount() => DesignOwner().Count(typeof(DesignConditionLoad));
        public string GetFullName() => FullName();
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object Setpoint { get => Any("Setpoint"); }
        public int TankHours { get => Get<int>("TankHours"); set => Put("TankHours", value); }
        public SizedVariable TankVolume { get => Obj<SizedVariable>("TankVolume"); }
        public SizedVariable WaterFlowCapacity { get => Obj<SizedVariable>("WaterFlowCapacity"); }
        public object WaterFlowCapacityType { get => Any("WaterFlowCapacityType"); }
    }

    public class SteamGroup : PlantGroup
    {
    }

    public class SteamHumidifier : SystemComponent
    {
        public object Duty { get => Any("Duty"); }
        public object DutyFraction { get => Any("DutyFraction"); }
        public object DutyType { get => Any("DutyType"); }
        public DesignConditionLoad GetDesignCondition(object a0) => (DesignConditionLoad)DesignOwner().Nth(typeof(DesignConditionLoad), a0);
        public int GetDesignConditionCount() => DesignOwner().Count(typeof(DesignConditionLoad));
        public ElectricalGroup GetElectricalGroup() => Obj<ElectricalGroup>("ElectricalGroup");
        public string GetFullName() => FullName();
        public PlantSchedule GetSchedule() => Obj<PlantSchedule>("Schedule");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object Setpoint { get => Any("Setpoint"); }
        public object WaterFlowCapacityType { get => Any("WaterFlowCapacityType"); }
        public ProfileData WaterSupplyTemp { get => Obj<ProfileData>("WaterSupplyTemp"); }
    }

    public class SurfaceLoad : TpdObject
    {
        public float Area { get => Get<float>("Area"); set => Put("Area", value); }
        public string BEName { get => Get<string>("BEName"); set => Put("BEName", value); }
        public int BEType { get => Get<int>("BEType"); set => Put("BEType", value); }
        public ZoneLoad GetZoneLoad() => Obj<ZoneLoad>("ZoneLoad");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public float InternalArea { get => Get<float>("InternalArea"); set => Put("InternalArea", value); }
        public int Marked { get => Get<int>("Marked"); set => Put("Marked", value); }
        public string Orientation { get => Get<string>("Orientation"); set => Put("Orientation", value); }
        public int OutputSpec { get => Get<int>("OutputSpec"); set => Put("OutputSpec", value); }
        public int SurfaceNumber { get => Get<int>("SurfaceNumber"); set => Put("SurfaceNumber", value); }
    }

    public class SurfaceWaterExchanger : PlantComponent
    {
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public ProfileData Efficiency { get => Obj<ProfileData>("Efficiency"); }
        public string GetFullName() => FullName();
        public double GroundConductivity { get => Get<double>("GroundConductivity"); }
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public double PondPerimeter { get => Get<double>("PondPerimeter"); }
        public double PondSurfaceArea { get => Get<double>("PondSurfaceArea"); }
        public double PondVolume { get => Get<double>("PondVolume"); }
        public double WaterTableDepth { get => Get<double>("WaterTableDepth"); }
    }

    public class System : TpdObject
    {
        public Controller AddController() => (Controller)Add(typeof(Controller));
        public CoolingCoil AddCoolingCoil() => (CoolingCoil)Add(typeof(CoolingCoil));
        public Damper AddDamper() => (Damper)Add(typeof(Damper));
        public DesiccantWheel AddDesiccantWheel() => (DesiccantWheel)Add(typeof(DesiccantWheel));
        public Duct AddDuct(SystemComponent a0, object a1, SystemComponent a2, object a3) { var p = Add(typeof(Duct)); p.Put("UpstreamComponent", a0); p.Put("UpstreamComponentPort", a1); p.Put("DownstreamComponent", a2); p.Put("DownstreamComponentPort", a3); return (Duct)p; }
        public DXCoil AddDXCoil() => (DXCoil)Add(typeof(DXCoil));
        public Exchanger AddExchanger() => (Exchanger)Add(typeof(Exchanger));
        public Fan AddFan() => (Fan)Add(typeof(Fan));
        public ComponentGroup AddGroup(object a0, object a1) => (ComponentGroup)Add(typeof(ComponentGroup));
        public HeatingCoil AddHeatingCoil() => (HeatingCoil)Add(typeof(HeatingCoil));
        public Junction AddJunction() => (Junction)Add(typeof(Junction));
        public LoadComponent AddLoadComponent() => (LoadComponent)Add(typeof(LoadComponent));
        public Optimiser AddOptimiser() => (Optimiser)Add(typeof(Optimiser));
        public SprayHumidifier AddSprayHumidifier() => (SprayHumidifier)Add(typeof(SprayHumidifier));
        public SteamHumidifier AddSteamHumidifier() => (SteamHumidifier)Add(typeof(SteamHumidifier));
        public SystemZone AddSystemZone() => (SystemZone)Add(typeof(SystemZone));
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public PlantSchedule GenerateSchedule(object a0) => null;
        public int GetBitmap(string a0) => Outputs.Diagram(this, a0);
        public SystemComponent GetComponent(object a0) => (SystemComponent)Nth(typeof(SystemComponent), a0);
        public SystemComponent GetComponentByGUID(object a0) => (SystemComponent)ByGuid(a0);
        public int GetComponentCount() => Count(typeof(SystemComponent));
        public Controller GetController(object a0) => (Controller)Nth(typeof(Controller), a0);
        public int GetControllerCount() => Count(typeof(Controller));
        public Duct GetDuct(object a0) => (Duct)Nth(typeof(Duct), a0);
        public int GetDuctCount() => Count(typeof(Duct));
        public SystemLabel GetLabel(object a0) => (SystemLabel)Nth(typeof(SystemLabel), a0);
        public int GetLabelCount() => Count(typeof(SystemLabel));
        public PlantRoom GetPlantRoom() => Obj<PlantRoom>("PlantRoom");
        public tpdSimulationData GetSimulationData() => Get<tpdSimulationData>("SimulationData");
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public int Multiplicity { get => Get<int>("Multiplicity"); set => Put("Multiplicity", value); }
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public void SetSystemSchedule(PlantSchedule a0) => Put("SystemSchedule", a0);
        /// <summary>
        /// In this stub nothing is simulated and NoEngine's text comes back, whatever hours and
        /// window are passed. The host library's Simulate runs the system's simulation.
        /// </summary>
        public string Simulate(int a0, int a1, int a2) => NoEngine();
    }

    public class SystemLabel : TpdObject
    {
        public SystemComponent GetComponent() => Obj<SystemComponent>("Component");
        public Controller GetController() => Obj<Controller>("Controller");
        public tpdDirection GetDirection() => Get<tpdDirection>("Direction");
        public Duct GetDuct() => Obj<Duct>("Duct");
        public int GetHeight() => Get<int>("Height");
        public TasPosition GetPosition() => Position();
        public System GetSystem() => Obj<System>("System");
        public int GetWidth() => Get<int>("Width");
        public string Label { get => Get<string>("Label"); set => Put("Label", value); }
        public void SetDirection(tpdDirection a0) => Put("Direction", a0);
        public void SetPosition(object a0, object a1) { Put("PosX", a0); Put("PosY", a1); }
        public void SetSize(object a0, object a1) { Put("Width", a0); Put("Height", a1); }
    }

    public class SystemZone : SystemComponent
    {
        public DHWGroup GetDHWGroup() => Obj<DHWGroup>("DHWGroup");
        public ElectricalGroup GetElectricalGroup1() => Obj<ElectricalGroup>("ElectricalGroup1");
        public ElectricalGroup GetElectricalGroup2() => Obj<ElectricalGroup>("ElectricalGroup2");
        public string GetFullName() => FullName();
        public ZoneComponent GetZoneComponent(object a0) => (ZoneComponent)Nth(typeof(ZoneComponent), a0);
        public int GetZoneComponentCount() => Count(typeof(ZoneComponent));
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public string Name { get => Get<string>("Name"); }
    }

    public class Tank : PlantComponent
    {
        public ProfileData AmbTemp { get => Obj<ProfileData>("AmbTemp"); }
        public double Capacity1 { get => Get<double>("Capacity1"); }
        public double Capacity2 { get => Get<double>("Capacity2"); }
        public double Capacity3 { get => Get<double>("Capacity3"); }
        public double DefinedHeatLoss { get => Get<double>("DefinedHeatLoss"); }
        public double DesignPressureDrop1 { get => Get<double>("DesignPressureDrop1"); }
        public double DesignPressureDrop2 { get => Get<double>("DesignPressureDrop2"); }
        public double DesignPressureDrop3 { get => Get<double>("DesignPressureDrop3"); }
        public object Flags { get => Any("Flags"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public double HeatExEff1 { get => Get<double>("HeatExEff1"); }
        public double HeatExEff2 { get => Get<double>("HeatExEff2"); }
        public double Height { get => Get<double>("Height"); }
        public double InsConductivity { get => Get<double>("InsConductivity"); }
        public double InsThickness { get => Get<double>("InsThickness"); }
        public ProfileData Setpoint { get => Obj<ProfileData>("Setpoint"); }
        public object SetpointMethod { get => Any("SetpointMethod"); }
        public double Volume { get => Get<double>("Volume"); }
    }

    public class TariffProfileData : ControllerProfileData
    {
    }

    public class TSDData : TpdObject
    {
        public ZoneLoadGroup AddZoneLoadGroup(object a0) { var g = Add(typeof(ZoneLoadGroup)); g.Put("Name", a0); return (ZoneLoadGroup)g; }
        public string BuildingName { get => Get<string>("BuildingName"); set => Put("BuildingName", value); }
        public int EndDay { get => Get<int>("EndDay"); set => Put("EndDay", value); }
        public string FileName { get => Get<string>("FileName"); set => Put("FileName", value); }
        public void FixTSDPath(object a0) => Put("TSDPath", a0);
        public EnergyCentre GetEnergyCentre() => Obj<EnergyCentre>("EnergyCentre");
        public ZoneLoad GetZoneLoad(object a0) => (ZoneLoad)Nth(typeof(ZoneLoad), a0);
        public int GetZoneLoadCount() => Count(typeof(ZoneLoad));
        public ZoneLoad GetZoneLoadForGuid(object a0) => (ZoneLoad)ByGuid(a0);
        public ZoneLoadGroup GetZoneLoadGroup(object a0) => (ZoneLoadGroup)Nth(typeof(ZoneLoadGroup), a0);
        public int GetZoneLoadGroupCount() => Count(typeof(ZoneLoadGroup));
        public int StartDay { get => Get<int>("StartDay"); set => Put("StartDay", value); }
        public string TBDPath { get => PathOf("TBDPath"); set => Put("TBDPath", value); }
        public string TSDPath { get => PathOf("TSDPath"); set => Put("TSDPath", value); }
    }

    public class Valve : PlantComponent
    {
        public double Capacity { get => Get<double>("Capacity"); }
        public double DesignCapacitySignal { get => Get<double>("DesignCapacitySignal"); }
        public double DesignPressureDrop { get => Get<double>("DesignPressureDrop"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
    }

    public class WaterSourceChiller : PlantComponent
    {
        public ProfileData AncillaryLoad { get => Obj<ProfileData>("AncillaryLoad"); }
        public double Capacity1 { get => Get<double>("Capacity1"); }
        public double Capacity2 { get => Get<double>("Capacity2"); }
        public double DesignDeltaT1 { get => Get<double>("DesignDeltaT1"); }
        public double DesignDeltaT2 { get => Get<double>("DesignDeltaT2"); }
        public double DesignPressureDrop1 { get => Get<double>("DesignPressureDrop1"); }
        public double DesignPressureDrop2 { get => Get<double>("DesignPressureDrop2"); }
        public object Duty { get => Any("Duty"); }
        public ProfileData Efficiency { get => Obj<ProfileData>("Efficiency"); }
        public ProfileData ExchangerEfficiency { get => Obj<ProfileData>("ExchangerEfficiency"); }
        public object ExchCalcType { get => Any("ExchCalcType"); }
        public object FreeCoolingType { get => Any("FreeCoolingType"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public int IsDirectAbsChiller { get => Get<int>("IsDirectAbsChiller"); set => Put("IsDirectAbsChiller", value); }
        public int LossesInSizing { get => Get<int>("LossesInSizing"); set => Put("LossesInSizing", value); }
        public ProfileData MotorEfficiency { get => Obj<ProfileData>("MotorEfficiency"); }
        public string Name { get => Get<string>("Name"); }
    }

    public class WaterToWaterHeatPump : PlantComponent
    {
        public ProfileData AncillaryLoad { get => Obj<ProfileData>("AncillaryLoad"); }
        public double Capacity1 { get => Get<double>("Capacity1"); }
        public double Capacity2 { get => Get<double>("Capacity2"); }
        public object CoolingDuty { get => Any("CoolingDuty"); }
        public ProfileData CoolingEfficiency { get => Obj<ProfileData>("CoolingEfficiency"); }
        public ProfileData CoolingSetpoint { get => Obj<ProfileData>("CoolingSetpoint"); }
        public double DesignDeltaT1 { get => Get<double>("DesignDeltaT1"); }
        public double DesignDeltaT2 { get => Get<double>("DesignDeltaT2"); }
        public double DesignPressureDrop1 { get => Get<double>("DesignPressureDrop1"); }
        public double DesignPressureDrop2 { get => Get<double>("DesignPressureDrop2"); }
        public int GetControlArcCount(object a0) => ArcsTo(a0);
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public object HeatingDuty { get => Any("HeatingDuty"); }
        public ProfileData HeatingEfficiency { get => Obj<ProfileData>("HeatingEfficiency"); }
        public ProfileData HeatingSetpoint { get => Obj<ProfileData>("HeatingSetpoint"); }
        public ProfileData MotorEfficiency { get => Obj<ProfileData>("MotorEfficiency"); }
    }

    public class WindTurbine : PlantComponent
    {
        public double Area { get => Get<double>("Area"); }
        public double CutOffSpeed { get => Get<double>("CutOffSpeed"); }
        public ProfileData Efficiency { get => Obj<ProfileData>("Efficiency"); }
        public string GetFullName() => FullName();
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public double HubHeight { get => Get<double>("HubHeight"); }
        public double MinSpeed { get => Get<double>("MinSpeed"); }
        public double Multiplicity { get => Get<double>("Multiplicity"); }
    }

    public class WrResultItem : TpdObject
    {
        public object CategoryType { get => Any("CategoryType"); }
        public string GetUnitString() => Get<string>("UnitString");
        public double[] GetValues() => Periods.Combine(Doc.Hourly(El, null), ((WrResultSet)Wrap(Doc, El.Parent)).Period, tpdCombinerType.tpdCombinerTypeSum);
    }

    public class WrResultSet : TpdObject
    {
        public void Dispose() { }
        public WrResultItem GetResultItem(tpdResultVectorType a0, int a1) => Items(a0).Skip(a1 - 1).FirstOrDefault();
        public int GetVectorSize(tpdResultVectorType a0) => Items(a0).Count();
        internal tpdResultsPeriod Period;
        IEnumerable<WrResultItem> Items(tpdResultVectorType t) => Kids(typeof(WrResultItem)).Select(e => (WrResultItem)Wrap(Doc, e)).Where(i => i.Get<tpdResultVectorType>("VectorType") == t);
    }

    public class ZoneLoad : TpdObject
    {
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public double FloorArea { get => Get<double>("FloorArea"); set => Put("FloorArea", value); }
        public PlantComponent GetPlantComponent(object a0) => (PlantComponent)Nth(typeof(PlantComponent), a0);
        public int GetPlantComponentCount() => Count(typeof(PlantComponent));
        public SurfaceLoad GetSurface(object a0) => (SurfaceLoad)Nth(typeof(SurfaceLoad), a0);
        public int GetSurfaceCount() => Count(typeof(SurfaceLoad));
        public SystemComponent GetSystemComponent(object a0) => (SystemComponent)Nth(typeof(SystemComponent), a0);
        public int GetSystemComponentCount() => Count(typeof(SystemComponent));
        public TSDData GetTSDData() => Obj<TSDData>("TSDData");
        public ZoneLoadGroup GetZoneLoadGroup(object a0) => (ZoneLoadGroup)Nth(typeof(ZoneLoadGroup), a0);
        public int GetZoneLoadGroupCount() => Count(typeof(ZoneLoadGroup));
        public string GUID { get => GUIDValue; set => Put("GUID", value); }
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
        public double Volume { get => Get<double>("Volume"); set => Put("Volume", value); }
    }

    public class ZoneLoadGroup : TpdObject
    {
        public void AddZoneLoad(ZoneLoad a0) => AddRef((TpdObject)a0);
        public string Description { get => Get<string>("Description"); set => Put("Description", value); }
        public TSDData GetTSDData() => Obj<TSDData>("TSDData");
        public ZoneLoad GetZoneLoad(object a0) => (ZoneLoad)Nth(typeof(ZoneLoad), a0);
        public int GetZoneLoadCount() => Count(typeof(ZoneLoad));
        public string Name { get => Get<string>("Name"); set => Put("Name", value); }
    }
}
