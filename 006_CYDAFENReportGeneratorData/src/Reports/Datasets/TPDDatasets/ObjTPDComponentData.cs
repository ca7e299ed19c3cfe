/*
 * A report row for one component of a system. It holds the component's name, type and GUID, 27
 * slots of property header/value pairs, and 10 slots of result header/value/unit triples. Slots
 * are filled by index through the Set methods and read back through one fixed-name property per
 * slot; any slot never set reads as null. The system name, GUID and image path are not stored here
 * but read through parentObject. TPDBaseReportGen.PopulateObjTPDComponentDataForSummaryReport
 * builds these rows, writing slots in order from 0.
 */
using System;
using System.Linq;

namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TPDDatasets
{
    public class ObjTPDComponentData
    {
        /// <summary>
        /// Owning system row; the three System* properties read through it, so they all return null
        /// while this field is unset.
        /// </summary>
        public ObjTPDSystem parentObject;

        public string Name { get; set; }
        /// <summary>
        /// The null-conditional read yields null rather than throwing when no parent has been
        /// assigned.
        /// </summary>
        public string SystemName => parentObject?.SystemName;
        public string SystemGuid => parentObject?.SystemGUID;
        public string SystemImagePath => parentObject?.SystemImagePath;
        public string ComponentType { get; set; }
        public string ComponentGUID { get; set; }

        /// <summary>
        /// Set to true by the populator only when the component returned a results summary; when
        /// false, every result slot is left null.
        /// </summary>
        public bool ResultsSummary { get; set; }

        /// <summary>
        /// The accepted range 0–26 matches the 27-element _propertyHeaders array, so an
        /// out-of-range index fails with ArgumentException instead of IndexOutOfRangeException. For
        /// example, index 27 throws. Writing the same index twice keeps only the last header.
        /// </summary>
        public void SetComponentPropertyHeader(int index, string header)
        {
            if (index < 0 || index > 26)
            {
                throw new ArgumentException("Index should be between 0 and 26.");
            }
            else
            {
                _propertyHeaders[index] = header;
            }
        }

        /// <summary>
        /// Uses the same index as SetComponentPropertyHeader, so header i and value i form one
        /// displayed pair; the 0–26 bound must stay in step with the array length.
        /// </summary>
        public void SetComponentPropertyValue(int index, string value)
        {
            if (index < 0 || index > 26)
            {
                throw new ArgumentException("Index should be between 0 and 26.");
            }
            else
            {
                _propertyValues[index] = value;
            }
        }

        /// <summary>
        /// The 0–9 range matches the 10-element result arrays; index 10 throws ArgumentException.
        /// </summary>
        public void SetComponentResultsHeader(int index, string header)
        {
            if (index < 0 || index > 9)
            {
                throw new ArgumentException("Index should be between 0 and 9.");
            }
            else
            {
                _resultHeaders[index] = header;
            }
        }

        /// <summary>
        /// Result value i pairs with result header i and unit string i; all three share the same
        /// 0–9 bound.
        /// </summary>
        public void SetComponentResultsValue(int index, string value)
        {
            if (index < 0 || index > 9)
            {
                throw new ArgumentException("Index should be between 0 and 9.");
            }
            else
            {
                _resultValues[index] = value;
            }
        }

        /// <summary>
        /// The unit for result i is stored apart from the value, so the number and its unit can be
        /// shown in separate columns.
        /// </summary>
        public void SetComponentResultsUnitString(int index, string units)
        {
            if (index < 0 || index > 9)
            {
                throw new ArgumentException("Index should be between 0 and 9.");
            }
            else
            {
                _resultUnitStrings[index] = units;
            }
        }

        // Property Headers of the component - 27 properties available to display.
        private string[] _propertyHeaders = new string[27];

        // Property Values of the component - 27 properties available to display.
        private string[] _propertyValues = new string[27];

        // Component Result Headers (like a consumption value) - 10 results available to display.
        private string[] _resultHeaders = new string[10];

        // Values of the results from the component - 10 available to display.
        private string[] _resultValues = new string[10];

        // Units from the results from the component - 10 available to display.
        private string[] _resultUnitStrings = new string[10];

        /// <summary>
        /// The arrays are private, so each slot gets its own fixed-name read-only property.
        /// Changing the slot count means changing the array size, the Set method bound and this
        /// list together.
        /// </summary>
        public string ComponentHeader0 => _propertyHeaders[0];
        public string ComponentHeader1 => _propertyHeaders[1];
        public string ComponentHeader2 => _propertyHeaders[2];
        public string ComponentHeader3 => _propertyHeaders[3];
        public string ComponentHeader4 => _propertyHeaders[4];
        public string ComponentHeader5 => _propertyHeaders[5];
        public string ComponentHeader6 => _propertyHeaders[6];
        public string ComponentHeader7 => _propertyHeaders[7];
        public string ComponentHeader8 => _propertyHeaders[8];
        public string ComponentHeader9 => _propertyHeaders[9];
        public string ComponentHeader10 => _propertyHeaders[10];
        public string ComponentHeader11 => _propertyHeaders[11];
        public string ComponentHeader12 => _propertyHeaders[12];
        public string ComponentHeader13 => _propertyHeaders[13];
        public string ComponentHeader14 => _propertyHeaders[14];
        public string ComponentHeader15 => _propertyHeaders[15];
        public string ComponentHeader16 => _propertyHeaders[16];
        public string ComponentHeader17 => _propertyHeaders[17];
        public string ComponentHeader18 => _propertyHeaders[18];
        public string ComponentHeader19 => _propertyHeaders[19];
        public string ComponentHeader20 => _propertyHeaders[20];
        public string ComponentHeader21 => _propertyHeaders[21];
        public string ComponentHeader22 => _propertyHeaders[22];
        public string ComponentHeader23 => _propertyHeaders[23];
        public string ComponentHeader24 => _propertyHeaders[24];
        public string ComponentHeader25 => _propertyHeaders[25];
        public string ComponentHeader26 => _propertyHeaders[26];

        /// <summary>
        /// Value for the header of the same number, e.g. ComponentProperty3 belongs to
        /// ComponentHeader3.
        /// </summary>
        public string ComponentProperty0 => _propertyValues[0];
        public string ComponentProperty1 => _propertyValues[1];
        public string ComponentProperty2 => _propertyValues[2];
        public string ComponentProperty3 => _propertyValues[3];
        public string ComponentProperty4 => _propertyValues[4];
        public string ComponentProperty5 => _propertyValues[5];
        public string ComponentProperty6 => _propertyValues[6];
        public string ComponentProperty7 => _propertyValues[7];
        public string ComponentProperty8 => _propertyValues[8];
        public string ComponentProperty9 => _propertyValues[9];
        public string ComponentProperty10 => _propertyValues[10];
        public string ComponentProperty11 => _propertyValues[11];
        public string ComponentProperty12 => _propertyValues[12];
        public string ComponentProperty13 => _propertyValues[13];
        public string ComponentProperty14 => _propertyValues[14];
        public string ComponentProperty15 => _propertyValues[15];
        public string ComponentProperty16 => _propertyValues[16];
        public string ComponentProperty17 => _propertyValues[17];
        public string ComponentProperty18 => _propertyValues[18];
        public string ComponentProperty19 => _propertyValues[19];
        public string ComponentProperty20 => _propertyValues[20];
        public string ComponentProperty21 => _propertyValues[21];
        public string ComponentProperty22 => _propertyValues[22];
        public string ComponentProperty23 => _propertyValues[23];
        public string ComponentProperty24 => _propertyValues[24];
        public string ComponentProperty25 => _propertyValues[25];
        public string ComponentProperty26 => _propertyValues[26];

        /// <summary>
        /// Result headers, readable only for slots 0 to 9.
        /// </summary>
        public string ComponentResultsHeader0 => _resultHeaders[0];
        public string ComponentResultsHeader1 => _resultHeaders[1];
        public string ComponentResultsHeader2 => _resultHeaders[2];
        public string ComponentResultsHeader3 => _resultHeaders[3];
        public string ComponentResultsHeader4 => _resultHeaders[4];
        public string ComponentResultsHeader5 => _resultHeaders[5];
        public string ComponentResultsHeader6 => _resultHeaders[6];
        public string ComponentResultsHeader7 => _resultHeaders[7];
        public string ComponentResultsHeader8 => _resultHeaders[8];
        public string ComponentResultsHeader9 => _resultHeaders[9];

        /// <summary>
        /// Result value text; its unit is in ComponentResultUnitString of the same number.
        /// </summary>
        public string ComponentResultValue0 => _resultValues[0];
        public string ComponentResultValue1 => _resultValues[1];
        public string ComponentResultValue2 => _resultValues[2];
        public string ComponentResultValue3 => _resultValues[3];
        public string ComponentResultValue4 => _resultValues[4];
        public string ComponentResultValue5 => _resultValues[5];
        public string ComponentResultValue6 => _resultValues[6];
        public string ComponentResultValue7 => _resultValues[7];
        public string ComponentResultValue8 => _resultValues[8];
        public string ComponentResultValue9 => _resultValues[9];

        /// <summary>
        /// Unit text for the matching ComponentResultValue; null when that result slot was never
        /// filled.
        /// </summary>
        public string ComponentResultUnitString0 => _resultUnitStrings[0];
        public string ComponentResultUnitString1 => _resultUnitStrings[1];
        public string ComponentResultUnitString2 => _resultUnitStrings[2];
        public string ComponentResultUnitString3 => _resultUnitStrings[3];
        public string ComponentResultUnitString4 => _resultUnitStrings[4];
        public string ComponentResultUnitString5 => _resultUnitStrings[5];
        public string ComponentResultUnitString6 => _resultUnitStrings[6];
        public string ComponentResultUnitString7 => _resultUnitStrings[7];
        public string ComponentResultUnitString8 => _resultUnitStrings[8];
        public string ComponentResultUnitString9 => _resultUnitStrings[9];
    }
}
