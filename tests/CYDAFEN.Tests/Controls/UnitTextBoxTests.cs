/*
 * Tests the unit text box and the TasUnitClass it wraps. Values are held in SI and shown in the
 * display unit, typed text is turned back into SI, and the validator and the display-string parser
 * reject out-of-range or non-numeric input.
 */
using CYDAFEN.Controls.UnitTextBox;
using TasConv;
using Xunit;

namespace CYDAFEN.Tests.Controls
{
    public class UnitTextBoxTests
    {
        [Fact]
        public void ShowsDisplayValueAndConvertsEntryToSI()
        {
            var box = new UnitTextBox();
            box.Init(0.25, UnitType.typeDistanceSmall);
            // 0.25 m in the small-distance unit is shown as 0.25 × 1000 = 250 mm.
            Assert.Equal("250 mm", box.Text);
            Assert.Equal("mm", box.GetTasUnit().GetUnitString());

            box.Text = "400";
            Assert.True(box.Parse() >= 0);
            // The entry 400 mm is stored as 0.4 m.
            Assert.Equal(0.4, box.GetTasUnit().GetSIVal(), 6);
        }

        [Fact]
        public void ValidatorRefusesValueOutsideBounds()
        {
            var unit = new TasUnitClass();
            unit.Init(30, UnitType.typeTemperature);
            unit.SetValidator(1, -50, 1, 150, "Thermostat");
            Assert.NotEqual(0, unit.Validate());
            unit.SetSIVal(200);
            // 200 lies above the upper bound of 150, so Validate gives 0.
            Assert.Equal(0, unit.Validate());
            Assert.Contains("Thermostat", unit.GetValidatorMessage());
        }

        [Fact]
        public void DisplayStringParsesWithUnitAndRejectsText()
        {
            var unit = new TasUnitClass();
            unit.Init(0, UnitType.typeDistanceSmall);
            Assert.NotEqual(0, unit.SetDisplayString("250 mm"));
            Assert.Equal(0.25, unit.GetSIVal(), 9);
            Assert.Equal(0, unit.SetDisplayString("abc"));
        }
    }
}
