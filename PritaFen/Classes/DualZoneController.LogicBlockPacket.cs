/*
 * Builds a fixed 69-byte command packet in a caller-supplied array from an object holding five
 * logic blocks. It first picks a routing byte from the zone, the connected controller ID and the
 * device count in MainWindow.systemMap, then remaps the zone when that byte is 0x21 and writes a
 * four-byte header. After that, one byte cursor walks through five blocks of eleven bytes each:
 * nine bytes packed bit by bit from eight-property groups, then a timer split low byte first.
 * Whatever space is left before byte 69 is zeroed. Nothing is returned and logicBlockObj is only
 * read, so the result exists only in TxData.
 */
using System;

namespace PritaFen.Classes
{
    /// <summary>
    /// Packs the five logic blocks of a logic block object into a fixed 69-byte command packet for
    /// a dual-zone controller module.
    /// </summary>
    public partial class DualZoneController
    {
        /// <summary>
        /// Writes into TxData in place and never replaces the array reference. TxData must hold at
        /// least 69 elements, or the final fill loop throws IndexOutOfRangeException. Bytes 0 to 68
        /// are all overwritten, and anything past 68 keeps its old value. logicBlockObj and each of
        /// its five Logic_Block members must be non-null, since every one is dereferenced. Zone is
        /// passed by value, so the remapping below never reaches the caller.
        /// </summary>
        public void Write_Logic_Block_Object_To_Module(ref byte[] TxData, byte Zone, ref EZPLus_Logic_Block_Object logicBlockObj, int connectedDZCID)
        {
            // TxIndex is a byte, and the highest value it reaches is 59, well inside its range.
            byte TxIndex = 0;
            // Byte and byte name the same type, and the using directive at the top is what lets
            // Byte resolve. The initial zero is never read, because every packed field starts by
            // assigning Mask rather than adding to it.
            Byte Mask = 0;
            // Each interim holds exactly one bit at its own position before it is added into Mask.
            byte interim = 0;

            #region || Obtain Connected Zone/Module ||

            // MainWindow.systemMap is read here, so it must be set before this method runs. With
            // no DZC devices counted, the routing byte is always 0x21, whatever Zone and
            // connectedDZCID hold.
            if (MainWindow.systemMap.CountOfDZCDevices != 0)
            {
                // && binds tighter than ||, so this is two separate tests. A zone below 128 is
                // compared with connectedDZCID, and a zone above 128 is compared with
                // connectedDZCID + 128. A zone of exactly 128 satisfies neither clause and takes
                // the 0x21 branch. Example: with connectedDZCID = 5, zones 5, 133 and 128 give
                // 0x21, while zones 7 and 140 give 0x41.
                if (Zone != connectedDZCID && Zone < 128
                    || Zone != (connectedDZCID + 128) && Zone > 128)
                {   // Destination Zone is Moule D1CSM/EZCSM.. 
                    // On this path Zone is not remapped and goes into byte 3 exactly as passed in.
                    TxData[0] = 0x41;
                }
                else
                {   // Destination Zone is Module Based on DZC.. 
                    // This branch is reached when Zone equals connectedDZCID while below 128,
                    // equals connectedDZCID + 128 while above 128, or is exactly 128. The remap
                    // step below then rewrites Zone to 1 or 128 before it reaches byte 3.
                    TxData[0] = 0x21;
                }
            }
            else
            {
                // connectedDZCID is read nowhere else in the method. On this path it has no effect
                // on any byte of the packet, and only Zone's side of 128 matters for the output.
                TxData[0] = 0x21;
            }

            #endregion

            // This must run after the routing byte is chosen because it tests TxData[0]. Remapping
            // Zone any earlier would change the values the routing test compares.
            if (TxData[0] == 0x21)
            {
                // On the 0x21 path only two zone values ever reach byte 3: anything from 128
                // upward becomes 128, and anything below becomes 1. Example: zones 5 and 133 are
                // sent as 1 and 128.
                if (Zone >= 128)
                {
                    // Write Logic Block To Zone 1 In Module 2...
                    Zone = 128;
                }
                else
                {
                    // Write Logic Block To Zone 0 In Module 1...
                    Zone = 1;
                }
            }

            // Byte 1 is a fixed value and is not computed from TxIndex or from the 69-byte length.
            // Adding fields to the body leaves it unchanged unless it is edited by hand.
            TxData[1] = 0x02;               // Packet Size..
            // Byte 2 is the same fixed value on both routing paths. Of the four header bytes, only
            // bytes 0 and 3 change with Zone and connectedDZCID.
            TxData[2] = 0x38;               // Destination Module DZC..
            // Example with a nonzero device count and connectedDZCID = 5: Zone 140 gives a header
            // of 0x41, 0x02, 0x38, 0x8C, because the zone goes through unchanged. Zone 133 gives
            // 0x21, 0x02, 0x38, 0x80, because it is remapped to 128.
            TxData[3] = Zone;               // Destination Zone..
            // Header bytes 0 to 3 are fixed. From byte 4 on, each logic block takes 11 bytes: nine
            // packed bytes (SetMask, SetPattern, ClearMask, ClearPattern, StateMask, StatePattern,
            // OutputDelay, OutputState, Flags), then the timer low byte and high byte. Blocks 0 to
            // 4 therefore start at bytes 4, 15, 26, 37 and 48, and the last one ends at byte 58.
            // Reordering or dropping any write shifts every later field.
            TxIndex = 0x04;                     // Use First Byte To Define Object..

            /////////////////////////////////////////  LOGIC BLOCK 0 /////////////////////////////////////////

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D0) & 0x01);
            // Property D0 maps to bit 0 and D7 to bit 7. Only bit 0 of each converted value
            // survives the shift and mask, so true or 1 sets the bit while a value of 2
            // contributes nothing.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D1) << 1) & 0x02);
            // Every interim occupies a different bit, so adding never carries and gives the same
            // result as a bitwise OR. Example: with D0, D3 and D7 set and all others clear, the
            // byte is 0x01 + 0x08 + 0x80 = 0x89.
            Mask += interim;
            // Convert.ToInt32 runs on each property before any shift or mask, so every one of the
            // 360 bit properties must be something it can turn into an Int32. If a conversion
            // throws, the method stops there. The header and every byte already packed stay
            // written in TxData, and all later bytes keep their old contents.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D2) << 2) & 0x04);
            Mask += interim;
            // D3 lands on 0x08. Example: a SetMask_D3 of 1 shifts to 0x08 and survives the mask,
            // while a value of 0 shifts to 0 and adds nothing. Clear properties therefore leave
            // their bit at zero without any branch.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D3) << 3) & 0x08);
            Mask += interim;
            // Bit 4 is 0x10. A negative input still counts only by its lowest bit: -1 is all ones
            // in two's complement, so (-1 << 4) & 0x10 is 0x10 and the bit is set, while -2 leaves
            // it clear.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D4) << 4) & 0x10);
            Mask += interim;
            // Bit 5 is 0x20. The mask removes every bit the shift pushed next to bit 5, so a
            // converted value of 3 becomes 0x60 after the shift and then only 0x20. This keeps the
            // neighbouring bits of the byte untouched.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D5) << 5) & 0x20);
            Mask += interim;
            // Bit 6 is 0x40. The cast to byte is needed because shift and & on Int32 produce an
            // Int32. The mask has already limited the value to 0 or 0x40, so the cast never loses
            // information.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D6) << 6) & 0x40);
            Mask += interim;
            // Bit 7 is 0x80, the top bit of the byte. The mask keeps at most 0x80 here, so the
            // byte cast cannot wrap even for a large converted value. For example, 255 shifts to
            // 0x7F80 and masks back to 0x80.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetMask_D7) << 7) & 0x80);
            // After the eighth addition Mask is complete. Its largest possible value is 0x01 +
            // 0x02 + 0x04 + 0x08 + 0x10 + 0x20 + 0x40 + 0x80 = 0xFF, reached when all eight
            // properties are set, so the byte sum never overflows.
            Mask += interim;
            // Byte 4 holds the packed SetMask of block 0.
            TxData[TxIndex] = Mask;
            // TxIndex is the only cursor into TxData, and every field write is followed by exactly
            // one increment. Each later field's position is therefore fixed by the number of
            // writes before it. After this line TxIndex is 5.
            TxIndex++;

            // Mask is the accumulator for every packed byte, patterns and flags included. It has
            // to be restarted by this plain assignment rather than added to, or the previous
            // byte's bits would leak in.
            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D0) & 0x01);
            // SetPattern's D1 packs exactly like SetMask's D1, at 0x02. Example: SetPattern_D0 and
            // SetPattern_D1 both set give 0x01 + 0x02 = 0x03 in byte 5.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.SetPattern_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 5 receives block 0's packed SetPattern. Its bit order matches SetMask's, so
            // property Dn of the pair lands on the same bit n in bytes 4 and 5.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // ClearMask begins the second mask and pattern pair in the block. Example: with only
            // ClearMask_D0 and ClearMask_D4 set, the byte is 0x01 + 0x10 = 0x11.
            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 6 receives block 0's packed ClearMask, and TxIndex moves on to 7.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // ClearPattern follows ClearMask directly, mirroring the SetMask and SetPattern pair,
            // so byte 7 lines up bit for bit with byte 6. Example: ClearPattern_D7 set alone gives
            // 0x80.
            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.ClearPattern_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 7 receives the packed ClearPattern. If this write or any earlier one were
            // removed, every later field of all five blocks would slide one byte lower, and block
            // 4's timer would end at byte 57 instead of 58.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // StateMask opens the third mask and pattern pair. Example: StateMask_D1, D2 and D3
            // set give 0x02 + 0x04 + 0x08 = 0x0E.
            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StateMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 8 receives block 0's packed StateMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // StatePattern uses the same D0 to D7 bit order as StateMask, so byte 9 can be read
            // bit for bit against byte 8. Example: all eight StatePattern properties set give
            // 0xFF.
            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.StatePattern_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 9 receives the packed StatePattern, and TxIndex moves on to 10.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // OutputDelay is built from eight single-bit properties in the same way as the mask
            // fields, not from one numeric value like Timer. Example: OutputDelay_D0 and
            // OutputDelay_D1 set give 0x03.
            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputDelay_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 10 receives block 0's packed OutputDelay.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // OutputState is the eighth packed byte of the block. Example: OutputState_D5 set
            // alone gives 0x20.
            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.OutputState_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 11 receives the packed OutputState, and TxIndex moves on to 12 for Flags.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // Flags is the ninth and last packed byte of a block, at byte 12 for block 0.
            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D0) & 0x01);
            // Flags bits follow the same rule: D1 goes to 0x02, and only the lowest bit of each
            // converted value counts. Example: Flags_D0, Flags_D2 and Flags_D6 set give 0x01 +
            // 0x04 + 0x40 = 0x45.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_0.Flags_D7) << 7) & 0x80);
            Mask += interim;
            // After this write TxIndex is 13, where the timer's low byte goes.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // The timer is sent low byte first. Example: a Timer of 1000 (0x03E8) puts 0xE8 at
            // byte 13 and 0x03 at byte 14.
            TxData[TxIndex] = (byte)((logicBlockObj.Logic_Block_0.Timer) & 0x00FF);
            // Unlike the packed fields, Timer is used as one number and split into two bytes. The
            // mask keeps only its lowest eight bits. A Timer below 256, such as 200, gives 0xC8
            // here and 0x00 in the next byte.
            TxIndex++;

            // Shifting before masking isolates the high byte. Bits above the lowest 16 are
            // dropped, so a Timer of 0x12345 goes out as 0x45, 0x23.
            TxData[TxIndex] = (byte)((logicBlockObj.Logic_Block_0.Timer >> 8) & 0x00FF);
            // Timer is read once for the low byte and again here for the high byte, so the two
            // bytes come from separate reads of the property. If Timer is a signed type, a value
            // of -1 goes out as 0xFF, 0xFF. The right shift keeps the sign bits, and the mask
            // takes the low eight.
            TxIndex++;

            /////////////////////////////////////////  LOGIC BLOCK 1 /////////////////////////////////////////

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D0) & 0x01);
            // Together with the line above, this begins logic block 1 at byte 15. It follows the
            // same field order and bit rule as block 0.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 15 receives block 1's packed SetMask. Block 1 depends on block 0 only for its
            // position through TxIndex. Mask was restarted by assignment, so none of block 0's
            // values carry over.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.SetPattern_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 16 receives block 1's packed SetPattern.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 17 receives block 1's packed ClearMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.ClearPattern_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 18 receives block 1's packed ClearPattern.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StateMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 19 receives block 1's packed StateMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.StatePattern_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 20 receives block 1's packed StatePattern.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputDelay_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 21 receives block 1's packed OutputDelay.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.OutputState_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 22 receives block 1's packed OutputState.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_1.Flags_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 23 receives block 1's packed Flags, and TxIndex then moves to 24 for the timer.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // Block 1's timer fills bytes 24 and 25, low byte first.
            TxData[TxIndex] = (byte)((logicBlockObj.Logic_Block_1.Timer) & 0x00FF);
            // Example: a block 1 Timer of 0x0102 puts 0x02 at byte 24 here and, in the next write,
            // 0x01 at byte 25.
            TxIndex++;

            TxData[TxIndex] = (byte)((logicBlockObj.Logic_Block_1.Timer >> 8) & 0x00FF);
            // TxIndex ends at 26, which is 4 + 2 × 11, the start of block 2.
            TxIndex++;

            /////////////////////////////////////////  LOGIC BLOCK 2 /////////////////////////////////////////

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D0) & 0x01);
            // Together with the line above, this begins logic block 2 at byte 26, in the same
            // layout as block 0.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 26 receives block 2's packed SetMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.SetPattern_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 28 receives block 2's packed ClearMask, the third packed byte of the block.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.ClearPattern_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StateMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 30 receives block 2's packed StateMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.StatePattern_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputDelay_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 32 receives block 2's packed OutputDelay.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.OutputState_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Flags_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 34 receives block 2's packed Flags, and TxIndex moves to 35 for the timer.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // The value is converted to Int32 before it is split. For a Timer within Int32 range,
            // this writes the same two bytes as blocks 0, 1 and 4. Here they fill bytes 35 and 36.
            TxData[TxIndex] = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Timer)) & 0x00FF);
            // Example: a Timer of 300 converts to 300 (0x012C), so byte 35 gets 0x2C.
            TxIndex++;

            // This high byte is 0x01 for the same Timer of 300. If Timer's value lies outside
            // Int32 range, the earlier Convert.ToInt32 call for the low byte throws
            // OverflowException, so neither byte 35 nor byte 36 is written.
            TxData[TxIndex] = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_2.Timer) >> 8) & 0x00FF);
            // TxIndex ends at 37, which is 4 + 3 × 11.
            TxIndex++;

            /////////////////////////////////////////  LOGIC BLOCK 3 /////////////////////////////////////////

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D0) & 0x01);
            // Together with the line above, this begins logic block 3 at byte 37, in the same
            // layout as block 0.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 37 receives block 3's packed SetMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.SetPattern_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 39 receives block 3's packed ClearMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.ClearPattern_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StateMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 41 receives block 3's packed StateMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.StatePattern_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputDelay_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 43 receives block 3's packed OutputDelay.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.OutputState_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Flags_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 45 receives block 3's packed Flags, and TxIndex moves to 46 for the timer.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // Block 3's timer fills bytes 46 and 47, low byte first, going through the same Int32
            // conversion as block 2.
            TxData[TxIndex] = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Timer)) & 0x00FF);
            // Example: a Timer of 65535 gives 0xFF here and 0xFF in byte 47. A Timer of 65536
            // gives 0x00 and 0x00, because its only set bit, bit 16, falls outside both masks.
            TxIndex++;

            TxData[TxIndex] = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_3.Timer) >> 8) & 0x00FF);
            // TxIndex ends at 48, which is 4 + 4 × 11.
            TxIndex++;

            /////////////////////////////////////////  LOGIC BLOCK 4 /////////////////////////////////////////

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D0) & 0x01);
            // Together with the line above, this begins logic block 4 at byte 48, the last block
            // in the packet.
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 48 receives block 4's packed SetMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.SetPattern_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 50 receives block 4's packed ClearMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.ClearPattern_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StateMask_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 52 receives block 4's packed StateMask.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.StatePattern_D7) << 7) & 0x80);
            Mask += interim;
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputDelay_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 54 receives block 4's packed OutputDelay.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.OutputState_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 55 receives block 4's packed OutputState.
            TxData[TxIndex] = Mask;
            TxIndex++;

            Mask = (byte)(Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D0) & 0x01);
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D1) << 1) & 0x02);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D2) << 2) & 0x04);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D3) << 3) & 0x08);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D4) << 4) & 0x10);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D5) << 5) & 0x20);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D6) << 6) & 0x40);
            Mask += interim;
            interim = (byte)((Convert.ToInt32(logicBlockObj.Logic_Block_4.Flags_D7) << 7) & 0x80);
            Mask += interim;
            // Byte 56 receives block 4's packed Flags, the last packed byte of the packet, and
            // TxIndex moves to 57.
            TxData[TxIndex] = Mask;
            TxIndex++;

            // Block 4's timer fills bytes 57 and 58, low byte first.
            TxData[TxIndex] = (byte)((logicBlockObj.Logic_Block_4.Timer) & 0x00FF);
            // After the low byte at 57, TxIndex moves to 58, the last byte that any block field
            // occupies.
            TxIndex++;

            // Example: a Timer of 0x0A00 writes 0x00 to byte 57 and 0x0A here to byte 58.
            TxData[TxIndex] = (byte)((logicBlockObj.Logic_Block_4.Timer >> 8) & 0x00FF);
            // TxIndex is now 59, the first byte after the five blocks.
            TxIndex++;

            // Bytes 59 to 68 are zeroed so the packet always has its fixed 69-byte length,
            // whatever the array held before. If more fields ever push TxIndex to 69 or beyond,
            // this loop writes nothing.
            for (byte i = TxIndex; i < 69; i++)
            {
                // Starting from 59, the loop runs ten times, for i = 59 to 68. The byte counter i
                // cannot wrap because the loop stops at 69, well below a byte's limit of 255.
                TxData[i] = 0;
            }
        }
    }
}
