/*
 * Converts stored integer codes into the TM59 room-use and system-type enums, and accepts only 0,
 * 1 and 2 for each.
 */
using System;

namespace CYDAFEN.ReportGenerator.Data.Enums
{
    public static class EnumExtensions
    {
        public static TM59RoomUse ToRoomUseEnum(this int roomUseInt)
        {
            switch(roomUseInt)
            {
                case 0:
                    return TM59RoomUse.Bedroom;
                case 1:
                    return TM59RoomUse.LivingRoomOrKitchen;
                case 2:
                    return TM59RoomUse.Other;
            }

            // Any other code, negative ones included, throws ArgumentOutOfRangeException instead
            // of returning a default.
            throw new ArgumentOutOfRangeException("roomUseInt", $"Invalid room use integer: {roomUseInt}");
        }

        public static TM59SystemType ToSystemTypeEnum(this int systemTypeInt)
        {
            switch(systemTypeInt)
            {
                
                case 0:
                    return TM59SystemType.NatVent;
                case 1:
                    return TM59SystemType.MechVent;
                case 2:
                    return TM59SystemType.MechCooled;
            }

            // Unknown codes throw in the same way as for room use, naming this parameter.
            throw new ArgumentOutOfRangeException("systemTypeInt", $"Invalid system type integer: {systemTypeInt}");
        }
    }
}
