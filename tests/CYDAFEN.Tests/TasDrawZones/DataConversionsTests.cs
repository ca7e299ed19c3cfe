/*
 * Checks that DataConversions.CoordinatesToArray turns scattered sample points into a grid indexed
 * by row of y and column of x.
 */
using CYDAFEN.Controls.TasDrawZones;
using Xunit;

namespace CYDAFEN.Tests.TasDrawZones
{
    public class DataConversionsTests
    {
        [Fact]
        public void PointsGoToTheirRowOfYAndColumnOfXWithTheChosenValueAndGapsStayEmpty()
        {
            // x, y, z, lux, daylight factor
            double[,] points = { { 1.5, 0.5, 0.85, 300, 3 }, { 0.5, 0.5, 0.85, 200, 2 }, { 0.5, 1.5, 0.85, 100, 1 } };

            // The x and y values 0.5 and 1.5 give two rows and two columns, and column index 3
            // picks the lux value. No point lies at (1.5, 1.5), so that cell stays null. GridSize
            // 1 matches the 1.0 step between coordinates.
            LightResult[,] grid = DataConversions.CoordinatesToArray(points, 3);

            Assert.Equal(2, grid.GetLength(0));
            Assert.Equal(2, grid.GetLength(1));
            Assert.Equal(200, grid[0, 0].V);
            Assert.Equal(300, grid[0, 1].V);
            Assert.Equal(100, grid[1, 0].V);
            Assert.Null(grid[1, 1]);
            Assert.Equal(1, grid[0, 1].GridSize);
        }
    }
}
