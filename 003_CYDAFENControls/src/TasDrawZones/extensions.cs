using System;
using System.Linq;
using System.Text;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

namespace CYDAFEN.Controls.TasDrawZones
{
    public static class extensions
    {
        /// <summary>
        /// Rescales the grid to the specified width and height.
        /// </summary>
        /// <param name="grid">The grid.</param>
        /// <param name="width">The width.</param>
        /// <param name="height">The height.</param>
        /// <returns></returns>
        public static LightResult[,] Rescale(this LightResult[,] grid, int width, int height)
        {
            int W = grid.GetLength(0);
            int H = grid.GetLength(1);

            float p11, p21, p12, p22;

            float WidthToScale = ((float)H - 1) / ((float)width);
            float HeightToScale = ((float)W - 1) / ((float)height);

            float Vmin, Vmax, Xmin, Xmax;
            getMaxMin(grid, out Xmin, out Xmax, out Vmin, out Vmax);

            // recalculate gridsize
            float gridSize = (Vmax - Vmin) / (float)height;

            float nx, ny;

            LightResult[,] rgrid = new LightResult[height, width];

            int x0, y0;

            for (int j = 0; j < height; j++)
            {
                for (int i = 0; i < width; i++)
                {
                    x0 = (int)(HeightToScale * j);
                    y0 = (int)(WidthToScale * i);

                    // check for existing points
                    if (grid[x0, y0] != null && grid[x0 + 1, y0] != null && grid[x0, y0 + 1] != null && grid[x0 + 1, y0 + 1] != null)
                    {
                        // Get points values
                        p11 = grid[x0, y0].V;
                        p21 = grid[x0 + 1, y0].V;
                        p12 = grid[x0, y0 + 1].V;
                        p22 = grid[x0 + 1, y0 + 1].V;

                        nx = WidthToScale * i - y0;
                        ny = HeightToScale * j - x0;

                        if (rgrid[j, i] == null)
                        {
                            rgrid[j, i] = new LightResult(0f, 0f, 0f, gridSize);
                        }
                        rgrid[j, i].V = p11 * (1 - ny) * (1 - nx) + p21 * ny * (1 - nx) + p12 * nx * (1 - ny) + p22 * (ny * nx);

                        p11 = grid[x0, y0].X;
                        p21 = grid[x0 + 1, y0].X;
                        p12 = grid[x0, y0 + 1].X;
                        p22 = grid[x0 + 1, y0 + 1].X;
                        rgrid[j, i].X = p11 * (1 - ny) * (1 - nx) + p21 * ny * (1 - nx) + p12 * nx * (1 - ny) + p22 * (ny * nx);

                        p11 = grid[x0, y0].Y;
                        p21 = grid[x0 + 1, y0].Y;
                        p12 = grid[x0, y0 + 1].Y;
                        p22 = grid[x0 + 1, y0 + 1].Y;
                        rgrid[j, i].Y = p11 * (1 - ny) * (1 - nx) + p21 * ny * (1 - nx) + p12 * nx * (1 - ny) + p22 * (ny * nx);
                    }
                }
            }

            return rgrid;
        }

        /// <summary>
        /// Rescales the specified grid.
        /// </summary>
        /// <param name="grid">The grid to rescale.</param>
        /// <param name="ScaleFactor">The scale factor. ie new size = orgsize * scale factor</param>
        /// <returns></returns>
        public static LightResult[,] Rescale(this LightResult[,] grid,float ScaleFactor)
        {
            int WidthIn = grid.GetUpperBound(1);
            int HeightIn = grid.GetUpperBound(0);
            int nx = (int)Math.Round(WidthIn * ScaleFactor, 0);
            int ny = (int)Math.Round(HeightIn * ScaleFactor, 0);

            LightResult[,] outGrid = Rescale(grid, nx, ny);
            return outGrid;
        }

        /// <summary>
        /// Sets the perimeter values of the grid to zero.
        /// </summary>
        /// <param name="grid">The grid.</param>
        /// <returns></returns>
        public static LightResult[,] PerimeterZero(this LightResult[,] grid)
        {
           for(int i=0; i<grid.GetLength(1);i++)
            {
                grid[0, i].V = 0;
                grid[grid.GetLength(0) - 1,i].V = 0;
            }
            for (int i = 0; i < grid.GetLength(0); i++)
            {
                grid[i, 0].V = 0;
                grid[i,grid.GetLength(1) - 1].V = 0;
            }
            return grid;
        }

        /// <summary>
        /// Pads the grid with zeros.
        /// </summary>
        /// <param name="grid">The grid.</param>
        /// <param name="nx">The number of columns to pad.</param>
        /// <param name="ny">The number of rows to pad.</param>
        /// <returns></returns>
        public static LightResult[,] PadGridZeros(this LightResult[,] grid,int nx, int ny)
        {
            LightResult[,] outgrid = new LightResult[grid.GetLength(0)+2*ny, grid.GetLength(1)+2*nx];
            for(int i=0;i<grid.GetLength(0);i++)
            {
                for (int j = 0; j < grid.GetLength(1); j++)
                {
                    outgrid[ny + i, nx + j] = grid[i, j];
                }
            }

            Zeroify2(outgrid);
            
             return outgrid;
        }
        
        /// <summary>
        /// Applys the blur filter to the grid
        /// </summary>
        /// <param name="grid">The grid to blur.</param>
        /// <returns>the blured grid</returns>
        public static LightResult[,] Blur(this LightResult[,] grid)
        {
            int Nrow = grid.GetLength(0);
            int Ncol = grid.GetLength(1);

            // copy of the original values so each cell is blurred from unmodified neighbours
            float[,] src = new float[Nrow, Ncol];
            for (int i = 0; i < Nrow; i++)
            {
                for (int j = 0; j < Ncol; j++)
                {
                    if (grid[i, j] != null)
                    {
                        src[i, j] = grid[i, j].V;
                    }
                }
            }

            for (int i=1;i<Nrow-1;i++)
            {
                for (int j = 1; j < Ncol-1; j++)
                {
                    if (grid[i, j] != null && grid[i + 1, j] != null && grid[i, j + 1] != null && grid[i + 1, j + 1] != null
                        && grid[i - 1, j] != null && grid[i, j - 1] != null && grid[i - 1, j - 1] != null && grid[i - 1, j - 1] != null
                        && grid[i - 1, j - 1] != null && grid[i + 1, j - 1] != null && grid[i - 1, j + 1] != null)
                    {
                        // 3x3 gaussian kernel
                        grid[i, j].V = (float)((0.0625 * src[i - 1, j - 1]) + (0.1250 * src[i, j - 1]) +
                            (0.0625 * src[i + 1, j - 1]) + (0.1250 * src[i - 1, j]) + (0.2500 * src[i, j]) +
                            (0.1250 * src[i + 1, j]) + (0.0625 * src[i - 1, j + 1]) + (0.1250 * src[i, j + 1]) +
                            (0.0625 * src[i + 1, j + 1]));
                    }
                }
            }
            return grid;

       }

        /// <summary>
        /// Determines the size of the grid.
        /// </summary>
        /// <param name="currentResults">The current results.</param>
        /// <param name="gsX">The GsX.</param>
        /// <param name="gsY">The GsY.</param>
        public static void DetermineGridSize(this LightResult[,] currentResults, out float gsX, out float gsY)
        {

            // find grid size
            gsX = -1;
            gsY = -1;
            
            for (int col = 0; col < currentResults.GetLength(1); col++)
            {
                for (int row = 0; row < currentResults.GetLength(0); row++)
                {
                    LightResult loc = currentResults[row, col];
                    if (loc != null)
                    {
                        // x-dir
                        if (col < (currentResults.GetLength(1) - 1))
                        {
                            LightResult adjloc = currentResults[row, col + 1];
                            if (adjloc != null)
                            {
                                float d = Math.Abs(loc.X - adjloc.X);
                                if (d > 0)
                                {
                                    if (gsX == -1 || d < gsX)
                                    {
                                        gsX = d;
                                    }
                                }
                            }
                        }

                        // y-dir
                        if (row < (currentResults.GetLength(0) - 1))
                        {
                            LightResult adjloc = currentResults[row+1, col];
                            if (adjloc != null)
                            {
                                float d = Math.Abs(loc.Y - adjloc.Y);
                                if (d > 0)
                                {
                                    if (gsY == -1 || d < gsY)
                                    {
                                        gsY = d;
                                    }
                                }
                            }
                        }
                    }
                }
            }

            // problem with zone - grid has only one value need to force some defaults
            if (gsX == -1 && gsY == -1)
            {
                gsX = 0.5f;
                gsY = 0.5f;
#if DEBUG
                if (System.Diagnostics.Debugger.IsAttached)
                {
                    throw new Exception("Couldn't determine grid size");
                }
#endif
            }

            // attempt to find a defualt from the other direction
            if (gsX == -1)
            {
                gsX = gsY;
            }

            if (gsY == -1)
            {
                gsY = gsX;
            }
        }

        /// <summary>
        /// Zeroifies the specified grid - sets all missing points to zero for interpolation
        /// </summary>
        /// <param name="grid">The grid to be zeroified.</param>
        /// <returns>zeroified grid</returns>
        public static LightResult[,] Zeroify2(this LightResult[,] grid)
        {
            //calculate data gridsize
            float gsX, gsY;

            DetermineGridSize(grid, out gsX, out gsY);
             
            float minX = float.MaxValue;
            float maxY = float.MinValue;
            int miniX = 0;
            int maxiY = 0;

            // find grids extent
            for (int i = 0; i < grid.GetLength(0); i++)
            {
                for (int j = 0; j < grid.GetLength(1); j++)
                {
                    if (grid[i, j] != null)
                    {
                        if (grid[i, j].X < minX)
                        {
                            minX = grid[i, j].X;
                            miniX = j;
                        }

                        if (grid[i, j].Y > maxY)
                        {
                            maxY = grid[i, j].Y;
                            maxiY = i;
                        }
                    }
                }
            }

            for (int i = 0; i < grid.GetLength(0); i++)
            {
                for (int j = 0; j < grid.GetLength(1); j++)
                {
                    if (grid[i, j] == null)
                    {
                        grid[i, j] = new LightResult(minX + (j - miniX) * gsX, maxY - (i - maxiY) * gsY, 0, gsX);
                    }
                }
            }

           return grid;

        }

        /// <summary>
        /// Gets the maximum and minimum values of the specified grid.
        /// </summary>
        /// <param name="grid">The grid.</param>
        /// <param name="minX">The minimum X.</param>
        /// <param name="maxX">The maximum X.</param>
        /// <param name="minY">The minimum Y.</param>
        /// <param name="maxY">The maximum Y.</param>
        public static void getMaxMin(this LightResult[,] grid,out float minX, out float maxX, out float minY, out float maxY)
        {
            minX = float.MaxValue;
            minY = float.MaxValue;
            maxX = float.MinValue;
            maxY = float.MinValue;

            for (int i = 0; i < grid.GetLength(0); i++)
            {
                for (int j = 0; j < grid.GetLength(1); j++)
                {
                    LightResult a = grid[i, j];
                    if (a != null)
                    {
                        if (a.X < minX) { minX = a.X; }
                        if (a.Y < minY) { minY = a.Y; }

                        if (a.X > maxX) { maxX = a.X; }
                        if (a.Y > maxY) { maxY = a.Y; }
                    }
                }
            }
        }

        public static LightResult[,] Transpose(this LightResult[,] matrix)
        {
            int w = matrix.GetLength(0);
            int h = matrix.GetLength(1);

            LightResult[,] result = new LightResult[h, w];

            for (int i = 0; i < w; i++)
            {
                for (int j = 0; j < h; j++)
                {
                    result[j, i] = matrix[i, j];
                }
            }

            return result;
        }

        /// <summary>
        /// Saves image as jpeg to the specified file path
        /// </summary>
        /// <param name="img">The img.</param>
        /// <param name="filePath">The file path.</param>
        /// <param name="quality">The quality.</param>
        public static void SaveJpeg(this Image img,string filePath, long quality)
        {       
            // Encoder parameter for image quality 
            EncoderParameters myEncoderParameters = new EncoderParameters(1);
            myEncoderParameters.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, quality);
            // Save the bitmap as a JPEG file with quality level 
            img.Save(filePath, GetEncoder(ImageFormat.Jpeg), myEncoderParameters);
        }

        /// <summary>
        /// Saves the image to a byte[]
        /// </summary>
        /// <param name="img">The img.</param>
        /// <param name="quality">The quality.</param>
        /// <returns></returns>
        public static byte[] SaveJpeg(this Image img, long quality)
        {
            byte[] outbytes = new byte[0];
            using (MemoryStream ms = new MemoryStream())
            {  
                // Encoder parameter for image quality 
                EncoderParameters myEncoderParameters = new EncoderParameters(1);
                myEncoderParameters.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, quality);
                // Save the bitmap as a JPEG file with quality level 
                img.Save(ms, GetEncoder(ImageFormat.Jpeg), myEncoderParameters);
                outbytes = ms.ToArray();
            }
            return outbytes;
        }

        private static ImageCodecInfo GetEncoder(ImageFormat format)
        {
            return ImageCodecInfo.GetImageDecoders().Single(codec => codec.FormatID == format.Guid);
        }

        public static byte[] ReadFully(Stream input)
        {
            byte[] buffer = new byte[16 * 1024];
            using (MemoryStream ms = new MemoryStream())
            {
                int read;
                while ((read = input.Read(buffer, 0, buffer.Length)) > 0)
                {
                    ms.Write(buffer, 0, read);
                }
                return ms.ToArray();
            }
        }
    }
}
