/*
 * Wraps a TPD.TasPosition, with X and Y mapped to its lowercase x and y members.
 */
using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public class TasPosition
    {
        public TPD.TasPosition COMPosition { get; }

        public int X
        {
            get { return COMPosition.x; }
            set { COMPosition.x = value; }
        }

        public int Y
        {
            get { return COMPosition.y; }
            set { COMPosition.y = value; }
        }

        public TasPosition(TPD.TasPosition position)
        {
            // A null position is rejected so that X and Y can always use COMPosition.
            COMPosition = position ?? throw new ArgumentNullException("position");

        }


    }
}
