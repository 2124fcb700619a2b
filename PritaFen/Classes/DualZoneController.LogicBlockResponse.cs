/*
 * Unpacks a received byte frame into the five logic blocks of an EZPLus_Logic_Block_Object. For
 * each block, nine bytes become eight booleans apiece and one further byte pair becomes a 16-bit
 * Timer. The frame is read in fixed 11-byte strides from index 3, so block n begins at 3 + 11n and
 * its Timer pair at 12 + 11n. That puts the blocks at 3, 14, 25, 36 and 47 and the timers at 12,
 * 23, 34, 45 and 56, and bytes 0 to 2 are never read here. The method keeps no state of its own:
 * the caller supplies the buffer and the target object, then reads the target once the call
 * returns.
 */
using System;
using System.CodeDom;
using System.ComponentModel.Design.Serialization;
using System.Windows;
using System.Windows.Controls;
using PritaFen.Classes;
using Microsoft.Win32;

namespace PritaFen.Classes
{
    public partial class DualZoneController
    {
        /// <summary>
        /// Fills the flag and Timer members of Logic_Block_0 through Logic_Block_4 in copyTo from
        /// RxData, in ascending byte order and, within each byte, from bit 0 up to bit 7. Neither
        /// argument is reassigned inside the method; all results land in members of copyTo. RxData
        /// must reach at least index 56 plus whatever Get16U reads from that offset. A null or
        /// shorter buffer throws partway through, leaving the blocks already handled overwritten
        /// and the later ones untouched.
        /// </summary>
        public void Copy_Response_To_Logic_Block_Object(ref byte[] RxData, ref EZPLus_Logic_Block_Object copyTo)
        {
            // Bit-to-boolean pattern used on every line below: ANDing a byte with one power of two
            // yields either zero or that power, and Convert.ToBoolean on an int is true for any
            // nonzero value. Example: RxData[3] = 0x05 (binary 00000101) gives 0x05 & 0x01 = 1 →
            // SetMask_D0 true, 0x05 & 0x02 = 0 → SetMask_D1 false, 0x05 & 0x04 = 4 → SetMask_D2
            // true, and D3 to D7 false. A suffix _Dk always pairs with mask 1 << k.
            copyTo.Logic_Block_0.SetMask_D0 = Convert.ToBoolean(RxData[3] & 0x01);
            copyTo.Logic_Block_0.SetMask_D1 = Convert.ToBoolean(RxData[3] & 0x02);
            copyTo.Logic_Block_0.SetMask_D2 = Convert.ToBoolean(RxData[3] & 0x04);
            copyTo.Logic_Block_0.SetMask_D3 = Convert.ToBoolean(RxData[3] & 0x08);
            copyTo.Logic_Block_0.SetMask_D4 = Convert.ToBoolean(RxData[3] & 0x10);
            copyTo.Logic_Block_0.SetMask_D5 = Convert.ToBoolean(RxData[3] & 0x20);
            copyTo.Logic_Block_0.SetMask_D6 = Convert.ToBoolean(RxData[3] & 0x40);
            copyTo.Logic_Block_0.SetMask_D7 = Convert.ToBoolean(RxData[3] & 0x80);

            // Index 4, the second byte of block 0, feeds the SetPattern bits in the same order,
            // with D0 as the least significant bit. Example: 0x80 makes only SetPattern_D7 true,
            // while 0xFF makes all eight true.
            copyTo.Logic_Block_0.SetPattern_D0 = Convert.ToBoolean(RxData[4] & 0x01);
            copyTo.Logic_Block_0.SetPattern_D1 = Convert.ToBoolean(RxData[4] & 0x02);
            copyTo.Logic_Block_0.SetPattern_D2 = Convert.ToBoolean(RxData[4] & 0x04);
            copyTo.Logic_Block_0.SetPattern_D3 = Convert.ToBoolean(RxData[4] & 0x08);
            copyTo.Logic_Block_0.SetPattern_D4 = Convert.ToBoolean(RxData[4] & 0x10);
            copyTo.Logic_Block_0.SetPattern_D5 = Convert.ToBoolean(RxData[4] & 0x20);
            copyTo.Logic_Block_0.SetPattern_D6 = Convert.ToBoolean(RxData[4] & 0x40);
            copyTo.Logic_Block_0.SetPattern_D7 = Convert.ToBoolean(RxData[4] & 0x80);

            // Index 5, the third byte of block 0, fills ClearMask_D0 to D7. The nine flag bytes of
            // a block sit next to each other in a fixed order: SetMask, SetPattern, ClearMask,
            // ClearPattern, StateMask, StatePattern, OutputDelay, OutputState, Flags. All five
            // blocks repeat that order, so moving one group's index would misalign every later
            // group and block.
            copyTo.Logic_Block_0.ClearMask_D0 = Convert.ToBoolean(RxData[5] & 0x01);
            copyTo.Logic_Block_0.ClearMask_D1 = Convert.ToBoolean(RxData[5] & 0x02);
            copyTo.Logic_Block_0.ClearMask_D2 = Convert.ToBoolean(RxData[5] & 0x04);
            copyTo.Logic_Block_0.ClearMask_D3 = Convert.ToBoolean(RxData[5] & 0x08);
            copyTo.Logic_Block_0.ClearMask_D4 = Convert.ToBoolean(RxData[5] & 0x10);
            copyTo.Logic_Block_0.ClearMask_D5 = Convert.ToBoolean(RxData[5] & 0x20);
            copyTo.Logic_Block_0.ClearMask_D6 = Convert.ToBoolean(RxData[5] & 0x40);
            copyTo.Logic_Block_0.ClearMask_D7 = Convert.ToBoolean(RxData[5] & 0x80);

            // Index 6 carries ClearPattern. Example: 0x30 (00110000) gives ClearPattern_D4 and
            // ClearPattern_D5 true and the other six false.
            copyTo.Logic_Block_0.ClearPattern_D0 = Convert.ToBoolean(RxData[6] & 0x01);
            copyTo.Logic_Block_0.ClearPattern_D1 = Convert.ToBoolean(RxData[6] & 0x02);
            copyTo.Logic_Block_0.ClearPattern_D2 = Convert.ToBoolean(RxData[6] & 0x04);
            copyTo.Logic_Block_0.ClearPattern_D3 = Convert.ToBoolean(RxData[6] & 0x08);
            copyTo.Logic_Block_0.ClearPattern_D4 = Convert.ToBoolean(RxData[6] & 0x10);
            copyTo.Logic_Block_0.ClearPattern_D5 = Convert.ToBoolean(RxData[6] & 0x20);
            copyTo.Logic_Block_0.ClearPattern_D6 = Convert.ToBoolean(RxData[6] & 0x40);
            copyTo.Logic_Block_0.ClearPattern_D7 = Convert.ToBoolean(RxData[6] & 0x80);

            // StateMask comes from index 7, the fifth flag byte of the block (3 + 4).
            copyTo.Logic_Block_0.StateMask_D0 = Convert.ToBoolean(RxData[7] & 0x01);
            copyTo.Logic_Block_0.StateMask_D1 = Convert.ToBoolean(RxData[7] & 0x02);
            copyTo.Logic_Block_0.StateMask_D2 = Convert.ToBoolean(RxData[7] & 0x04);
            copyTo.Logic_Block_0.StateMask_D3 = Convert.ToBoolean(RxData[7] & 0x08);
            copyTo.Logic_Block_0.StateMask_D4 = Convert.ToBoolean(RxData[7] & 0x10);
            copyTo.Logic_Block_0.StateMask_D5 = Convert.ToBoolean(RxData[7] & 0x20);
            copyTo.Logic_Block_0.StateMask_D6 = Convert.ToBoolean(RxData[7] & 0x40);
            copyTo.Logic_Block_0.StateMask_D7 = Convert.ToBoolean(RxData[7] & 0x80);

            // StatePattern is read from index 8. As in every group, a zero byte sets all eight
            // booleans to false rather than leaving their previous values, so nothing from an
            // earlier response survives in these members.
            copyTo.Logic_Block_0.StatePattern_D0 = Convert.ToBoolean(RxData[8] & 0x01);
            copyTo.Logic_Block_0.StatePattern_D1 = Convert.ToBoolean(RxData[8] & 0x02);
            copyTo.Logic_Block_0.StatePattern_D2 = Convert.ToBoolean(RxData[8] & 0x04);
            copyTo.Logic_Block_0.StatePattern_D3 = Convert.ToBoolean(RxData[8] & 0x08);
            copyTo.Logic_Block_0.StatePattern_D4 = Convert.ToBoolean(RxData[8] & 0x10);
            copyTo.Logic_Block_0.StatePattern_D5 = Convert.ToBoolean(RxData[8] & 0x20);
            copyTo.Logic_Block_0.StatePattern_D6 = Convert.ToBoolean(RxData[8] & 0x40);
            copyTo.Logic_Block_0.StatePattern_D7 = Convert.ToBoolean(RxData[8] & 0x80);

            // OutputDelay is unpacked from index 9 as eight separate booleans; they are never
            // combined into a number here. Example: 0x0A (00001010) makes OutputDelay_D1 and
            // OutputDelay_D3 true and the rest false.
            copyTo.Logic_Block_0.OutputDelay_D0 = Convert.ToBoolean(RxData[9] & 0x01);
            copyTo.Logic_Block_0.OutputDelay_D1 = Convert.ToBoolean(RxData[9] & 0x02);
            copyTo.Logic_Block_0.OutputDelay_D2 = Convert.ToBoolean(RxData[9] & 0x04);
            copyTo.Logic_Block_0.OutputDelay_D3 = Convert.ToBoolean(RxData[9] & 0x08);
            copyTo.Logic_Block_0.OutputDelay_D4 = Convert.ToBoolean(RxData[9] & 0x10);
            copyTo.Logic_Block_0.OutputDelay_D5 = Convert.ToBoolean(RxData[9] & 0x20);
            copyTo.Logic_Block_0.OutputDelay_D6 = Convert.ToBoolean(RxData[9] & 0x40);
            copyTo.Logic_Block_0.OutputDelay_D7 = Convert.ToBoolean(RxData[9] & 0x80);

            // Index 10 supplies OutputState, the eighth flag byte of block 0.
            copyTo.Logic_Block_0.OutputState_D0 = Convert.ToBoolean(RxData[10] & 0x01);
            copyTo.Logic_Block_0.OutputState_D1 = Convert.ToBoolean(RxData[10] & 0x02);
            copyTo.Logic_Block_0.OutputState_D2 = Convert.ToBoolean(RxData[10] & 0x04);
            copyTo.Logic_Block_0.OutputState_D3 = Convert.ToBoolean(RxData[10] & 0x08);
            copyTo.Logic_Block_0.OutputState_D4 = Convert.ToBoolean(RxData[10] & 0x10);
            copyTo.Logic_Block_0.OutputState_D5 = Convert.ToBoolean(RxData[10] & 0x20);
            copyTo.Logic_Block_0.OutputState_D6 = Convert.ToBoolean(RxData[10] & 0x40);
            copyTo.Logic_Block_0.OutputState_D7 = Convert.ToBoolean(RxData[10] & 0x80);

            // Flags come from index 11, the last of the nine flag bytes. Bytes 12 and 13 are left
            // for the Timer, which is why block 1 cannot start before index 14.
            copyTo.Logic_Block_0.Flags_D0 = Convert.ToBoolean(RxData[11] & 0x01);
            copyTo.Logic_Block_0.Flags_D1 = Convert.ToBoolean(RxData[11] & 0x02);
            copyTo.Logic_Block_0.Flags_D2 = Convert.ToBoolean(RxData[11] & 0x04);
            copyTo.Logic_Block_0.Flags_D3 = Convert.ToBoolean(RxData[11] & 0x08);
            copyTo.Logic_Block_0.Flags_D4 = Convert.ToBoolean(RxData[11] & 0x10);
            copyTo.Logic_Block_0.Flags_D5 = Convert.ToBoolean(RxData[11] & 0x20);
            copyTo.Logic_Block_0.Flags_D6 = Convert.ToBoolean(RxData[11] & 0x40);
            copyTo.Logic_Block_0.Flags_D7 = Convert.ToBoolean(RxData[11] & 0x80);

            // The Timer of block 0 comes from Get16U at offset 12, which is 3 + 9, right after the
            // Flags byte. If Get16U returns a type wider than ushort, Convert.ToUInt16 throws
            // OverflowException for values outside 0..65535 instead of wrapping. In that case the
            // copy stops here, with blocks 1 to 4 still unwritten.
            copyTo.Logic_Block_0.Timer = Convert.ToUInt16(Get16U(RxData, 12));

            // Block 1 starts at 14 = 3 + 11, one full stride after block 0. Its nine flag bytes
            // run from 14 to 22 and its Timer pair follows at 23. Each index in this block is
            // exactly 11 higher than its block 0 counterpart; for example, SetMask moves from 3 to
            // 14.
            copyTo.Logic_Block_1.SetMask_D0 = Convert.ToBoolean(RxData[14] & 0x01);
            copyTo.Logic_Block_1.SetMask_D1 = Convert.ToBoolean(RxData[14] & 0x02);
            copyTo.Logic_Block_1.SetMask_D2 = Convert.ToBoolean(RxData[14] & 0x04);
            copyTo.Logic_Block_1.SetMask_D3 = Convert.ToBoolean(RxData[14] & 0x08);
            copyTo.Logic_Block_1.SetMask_D4 = Convert.ToBoolean(RxData[14] & 0x10);
            copyTo.Logic_Block_1.SetMask_D5 = Convert.ToBoolean(RxData[14] & 0x20);
            copyTo.Logic_Block_1.SetMask_D6 = Convert.ToBoolean(RxData[14] & 0x40);
            copyTo.Logic_Block_1.SetMask_D7 = Convert.ToBoolean(RxData[14] & 0x80);

            // SetPattern of block 1 comes from index 15, where block 0 used index 4.
            copyTo.Logic_Block_1.SetPattern_D0 = Convert.ToBoolean(RxData[15] & 0x01);
            copyTo.Logic_Block_1.SetPattern_D1 = Convert.ToBoolean(RxData[15] & 0x02);
            copyTo.Logic_Block_1.SetPattern_D2 = Convert.ToBoolean(RxData[15] & 0x04);
            copyTo.Logic_Block_1.SetPattern_D3 = Convert.ToBoolean(RxData[15] & 0x08);
            copyTo.Logic_Block_1.SetPattern_D4 = Convert.ToBoolean(RxData[15] & 0x10);
            copyTo.Logic_Block_1.SetPattern_D5 = Convert.ToBoolean(RxData[15] & 0x20);
            copyTo.Logic_Block_1.SetPattern_D6 = Convert.ToBoolean(RxData[15] & 0x40);
            copyTo.Logic_Block_1.SetPattern_D7 = Convert.ToBoolean(RxData[15] & 0x80);

            // ClearMask of block 1 comes from index 16. Example: 0xC0 sets ClearMask_D6 and
            // ClearMask_D7 only.
            copyTo.Logic_Block_1.ClearMask_D0 = Convert.ToBoolean(RxData[16] & 0x01);
            copyTo.Logic_Block_1.ClearMask_D1 = Convert.ToBoolean(RxData[16] & 0x02);
            copyTo.Logic_Block_1.ClearMask_D2 = Convert.ToBoolean(RxData[16] & 0x04);
            copyTo.Logic_Block_1.ClearMask_D3 = Convert.ToBoolean(RxData[16] & 0x08);
            copyTo.Logic_Block_1.ClearMask_D4 = Convert.ToBoolean(RxData[16] & 0x10);
            copyTo.Logic_Block_1.ClearMask_D5 = Convert.ToBoolean(RxData[16] & 0x20);
            copyTo.Logic_Block_1.ClearMask_D6 = Convert.ToBoolean(RxData[16] & 0x40);
            copyTo.Logic_Block_1.ClearMask_D7 = Convert.ToBoolean(RxData[16] & 0x80);

            // ClearPattern of block 1 comes from index 17, mirroring index 6 in block 0.
            copyTo.Logic_Block_1.ClearPattern_D0 = Convert.ToBoolean(RxData[17] & 0x01);
            copyTo.Logic_Block_1.ClearPattern_D1 = Convert.ToBoolean(RxData[17] & 0x02);
            copyTo.Logic_Block_1.ClearPattern_D2 = Convert.ToBoolean(RxData[17] & 0x04);
            copyTo.Logic_Block_1.ClearPattern_D3 = Convert.ToBoolean(RxData[17] & 0x08);
            copyTo.Logic_Block_1.ClearPattern_D4 = Convert.ToBoolean(RxData[17] & 0x10);
            copyTo.Logic_Block_1.ClearPattern_D5 = Convert.ToBoolean(RxData[17] & 0x20);
            copyTo.Logic_Block_1.ClearPattern_D6 = Convert.ToBoolean(RxData[17] & 0x40);
            copyTo.Logic_Block_1.ClearPattern_D7 = Convert.ToBoolean(RxData[17] & 0x80);

            // StateMask of block 1 comes from index 18, the fifth flag byte of this block (14 +
            // 4).
            copyTo.Logic_Block_1.StateMask_D0 = Convert.ToBoolean(RxData[18] & 0x01);
            copyTo.Logic_Block_1.StateMask_D1 = Convert.ToBoolean(RxData[18] & 0x02);
            copyTo.Logic_Block_1.StateMask_D2 = Convert.ToBoolean(RxData[18] & 0x04);
            copyTo.Logic_Block_1.StateMask_D3 = Convert.ToBoolean(RxData[18] & 0x08);
            copyTo.Logic_Block_1.StateMask_D4 = Convert.ToBoolean(RxData[18] & 0x10);
            copyTo.Logic_Block_1.StateMask_D5 = Convert.ToBoolean(RxData[18] & 0x20);
            copyTo.Logic_Block_1.StateMask_D6 = Convert.ToBoolean(RxData[18] & 0x40);
            copyTo.Logic_Block_1.StateMask_D7 = Convert.ToBoolean(RxData[18] & 0x80);

            // StatePattern of block 1 comes from index 19. Example: 0x81 gives StatePattern_D0 and
            // StatePattern_D7 true and D1 to D6 false.
            copyTo.Logic_Block_1.StatePattern_D0 = Convert.ToBoolean(RxData[19] & 0x01);
            copyTo.Logic_Block_1.StatePattern_D1 = Convert.ToBoolean(RxData[19] & 0x02);
            copyTo.Logic_Block_1.StatePattern_D2 = Convert.ToBoolean(RxData[19] & 0x04);
            copyTo.Logic_Block_1.StatePattern_D3 = Convert.ToBoolean(RxData[19] & 0x08);
            copyTo.Logic_Block_1.StatePattern_D4 = Convert.ToBoolean(RxData[19] & 0x10);
            copyTo.Logic_Block_1.StatePattern_D5 = Convert.ToBoolean(RxData[19] & 0x20);
            copyTo.Logic_Block_1.StatePattern_D6 = Convert.ToBoolean(RxData[19] & 0x40);
            copyTo.Logic_Block_1.StatePattern_D7 = Convert.ToBoolean(RxData[19] & 0x80);

            // OutputDelay of block 1 comes from index 20, again as eight independent bits.
            copyTo.Logic_Block_1.OutputDelay_D0 = Convert.ToBoolean(RxData[20] & 0x01);
            copyTo.Logic_Block_1.OutputDelay_D1 = Convert.ToBoolean(RxData[20] & 0x02);
            copyTo.Logic_Block_1.OutputDelay_D2 = Convert.ToBoolean(RxData[20] & 0x04);
            copyTo.Logic_Block_1.OutputDelay_D3 = Convert.ToBoolean(RxData[20] & 0x08);
            copyTo.Logic_Block_1.OutputDelay_D4 = Convert.ToBoolean(RxData[20] & 0x10);
            copyTo.Logic_Block_1.OutputDelay_D5 = Convert.ToBoolean(RxData[20] & 0x20);
            copyTo.Logic_Block_1.OutputDelay_D6 = Convert.ToBoolean(RxData[20] & 0x40);
            copyTo.Logic_Block_1.OutputDelay_D7 = Convert.ToBoolean(RxData[20] & 0x80);

            // OutputState of block 1 comes from index 21. Example: 0x01 makes only OutputState_D0
            // true.
            copyTo.Logic_Block_1.OutputState_D0 = Convert.ToBoolean(RxData[21] & 0x01);
            copyTo.Logic_Block_1.OutputState_D1 = Convert.ToBoolean(RxData[21] & 0x02);
            copyTo.Logic_Block_1.OutputState_D2 = Convert.ToBoolean(RxData[21] & 0x04);
            copyTo.Logic_Block_1.OutputState_D3 = Convert.ToBoolean(RxData[21] & 0x08);
            copyTo.Logic_Block_1.OutputState_D4 = Convert.ToBoolean(RxData[21] & 0x10);
            copyTo.Logic_Block_1.OutputState_D5 = Convert.ToBoolean(RxData[21] & 0x20);
            copyTo.Logic_Block_1.OutputState_D6 = Convert.ToBoolean(RxData[21] & 0x40);
            copyTo.Logic_Block_1.OutputState_D7 = Convert.ToBoolean(RxData[21] & 0x80);

            // Flags of block 1 come from index 22, the last flag byte before this block's Timer
            // pair.
            copyTo.Logic_Block_1.Flags_D0 = Convert.ToBoolean(RxData[22] & 0x01);
            copyTo.Logic_Block_1.Flags_D1 = Convert.ToBoolean(RxData[22] & 0x02);
            copyTo.Logic_Block_1.Flags_D2 = Convert.ToBoolean(RxData[22] & 0x04);
            copyTo.Logic_Block_1.Flags_D3 = Convert.ToBoolean(RxData[22] & 0x08);
            copyTo.Logic_Block_1.Flags_D4 = Convert.ToBoolean(RxData[22] & 0x10);
            copyTo.Logic_Block_1.Flags_D5 = Convert.ToBoolean(RxData[22] & 0x20);
            copyTo.Logic_Block_1.Flags_D6 = Convert.ToBoolean(RxData[22] & 0x40);
            copyTo.Logic_Block_1.Flags_D7 = Convert.ToBoolean(RxData[22] & 0x80);

            // The Timer of block 1 is taken from offset 23 = 14 + 9, the same position within the
            // block as offset 12 in block 0. The same 0..65535 conversion rule applies, and a
            // failure here leaves blocks 2 to 4 unwritten.
            copyTo.Logic_Block_1.Timer = Convert.ToUInt16(Get16U(RxData, 23));

            // Block 2 starts at 25 = 3 + 2 × 11. Its flag bytes run from 25 to 33 and its Timer
            // pair starts at 34.
            copyTo.Logic_Block_2.SetMask_D0 = Convert.ToBoolean(RxData[25] & 0x01);
            copyTo.Logic_Block_2.SetMask_D1 = Convert.ToBoolean(RxData[25] & 0x02);
            copyTo.Logic_Block_2.SetMask_D2 = Convert.ToBoolean(RxData[25] & 0x04);
            copyTo.Logic_Block_2.SetMask_D3 = Convert.ToBoolean(RxData[25] & 0x08);
            copyTo.Logic_Block_2.SetMask_D4 = Convert.ToBoolean(RxData[25] & 0x10);
            copyTo.Logic_Block_2.SetMask_D5 = Convert.ToBoolean(RxData[25] & 0x20);
            copyTo.Logic_Block_2.SetMask_D6 = Convert.ToBoolean(RxData[25] & 0x40);
            copyTo.Logic_Block_2.SetMask_D7 = Convert.ToBoolean(RxData[25] & 0x80);

            // SetPattern of block 2 comes from index 26. Example: 0x0F makes SetPattern_D0 to D3
            // true and D4 to D7 false.
            copyTo.Logic_Block_2.SetPattern_D0 = Convert.ToBoolean(RxData[26] & 0x01);
            copyTo.Logic_Block_2.SetPattern_D1 = Convert.ToBoolean(RxData[26] & 0x02);
            copyTo.Logic_Block_2.SetPattern_D2 = Convert.ToBoolean(RxData[26] & 0x04);
            copyTo.Logic_Block_2.SetPattern_D3 = Convert.ToBoolean(RxData[26] & 0x08);
            copyTo.Logic_Block_2.SetPattern_D4 = Convert.ToBoolean(RxData[26] & 0x10);
            copyTo.Logic_Block_2.SetPattern_D5 = Convert.ToBoolean(RxData[26] & 0x20);
            copyTo.Logic_Block_2.SetPattern_D6 = Convert.ToBoolean(RxData[26] & 0x40);
            copyTo.Logic_Block_2.SetPattern_D7 = Convert.ToBoolean(RxData[26] & 0x80);

            // ClearMask of block 2 comes from index 27.
            copyTo.Logic_Block_2.ClearMask_D0 = Convert.ToBoolean(RxData[27] & 0x01);
            copyTo.Logic_Block_2.ClearMask_D1 = Convert.ToBoolean(RxData[27] & 0x02);
            copyTo.Logic_Block_2.ClearMask_D2 = Convert.ToBoolean(RxData[27] & 0x04);
            copyTo.Logic_Block_2.ClearMask_D3 = Convert.ToBoolean(RxData[27] & 0x08);
            copyTo.Logic_Block_2.ClearMask_D4 = Convert.ToBoolean(RxData[27] & 0x10);
            copyTo.Logic_Block_2.ClearMask_D5 = Convert.ToBoolean(RxData[27] & 0x20);
            copyTo.Logic_Block_2.ClearMask_D6 = Convert.ToBoolean(RxData[27] & 0x40);
            copyTo.Logic_Block_2.ClearMask_D7 = Convert.ToBoolean(RxData[27] & 0x80);

            // ClearPattern of block 2 comes from index 28; only bits set in this byte become true.
            copyTo.Logic_Block_2.ClearPattern_D0 = Convert.ToBoolean(RxData[28] & 0x01);
            copyTo.Logic_Block_2.ClearPattern_D1 = Convert.ToBoolean(RxData[28] & 0x02);
            copyTo.Logic_Block_2.ClearPattern_D2 = Convert.ToBoolean(RxData[28] & 0x04);
            copyTo.Logic_Block_2.ClearPattern_D3 = Convert.ToBoolean(RxData[28] & 0x08);
            copyTo.Logic_Block_2.ClearPattern_D4 = Convert.ToBoolean(RxData[28] & 0x10);
            copyTo.Logic_Block_2.ClearPattern_D5 = Convert.ToBoolean(RxData[28] & 0x20);
            copyTo.Logic_Block_2.ClearPattern_D6 = Convert.ToBoolean(RxData[28] & 0x40);
            copyTo.Logic_Block_2.ClearPattern_D7 = Convert.ToBoolean(RxData[28] & 0x80);

            // StateMask of block 2 comes from index 29 (25 + 4).
            copyTo.Logic_Block_2.StateMask_D0 = Convert.ToBoolean(RxData[29] & 0x01);
            copyTo.Logic_Block_2.StateMask_D1 = Convert.ToBoolean(RxData[29] & 0x02);
            copyTo.Logic_Block_2.StateMask_D2 = Convert.ToBoolean(RxData[29] & 0x04);
            copyTo.Logic_Block_2.StateMask_D3 = Convert.ToBoolean(RxData[29] & 0x08);
            copyTo.Logic_Block_2.StateMask_D4 = Convert.ToBoolean(RxData[29] & 0x10);
            copyTo.Logic_Block_2.StateMask_D5 = Convert.ToBoolean(RxData[29] & 0x20);
            copyTo.Logic_Block_2.StateMask_D6 = Convert.ToBoolean(RxData[29] & 0x40);
            copyTo.Logic_Block_2.StateMask_D7 = Convert.ToBoolean(RxData[29] & 0x80);

            // StatePattern of block 2 comes from index 30. Example: 0x55 (01010101) makes the
            // even-numbered bits D0, D2, D4 and D6 true.
            copyTo.Logic_Block_2.StatePattern_D0 = Convert.ToBoolean(RxData[30] & 0x01);
            copyTo.Logic_Block_2.StatePattern_D1 = Convert.ToBoolean(RxData[30] & 0x02);
            copyTo.Logic_Block_2.StatePattern_D2 = Convert.ToBoolean(RxData[30] & 0x04);
            copyTo.Logic_Block_2.StatePattern_D3 = Convert.ToBoolean(RxData[30] & 0x08);
            copyTo.Logic_Block_2.StatePattern_D4 = Convert.ToBoolean(RxData[30] & 0x10);
            copyTo.Logic_Block_2.StatePattern_D5 = Convert.ToBoolean(RxData[30] & 0x20);
            copyTo.Logic_Block_2.StatePattern_D6 = Convert.ToBoolean(RxData[30] & 0x40);
            copyTo.Logic_Block_2.StatePattern_D7 = Convert.ToBoolean(RxData[30] & 0x80);

            // OutputDelay of block 2 comes from index 31.
            copyTo.Logic_Block_2.OutputDelay_D0 = Convert.ToBoolean(RxData[31] & 0x01);
            copyTo.Logic_Block_2.OutputDelay_D1 = Convert.ToBoolean(RxData[31] & 0x02);
            copyTo.Logic_Block_2.OutputDelay_D2 = Convert.ToBoolean(RxData[31] & 0x04);
            copyTo.Logic_Block_2.OutputDelay_D3 = Convert.ToBoolean(RxData[31] & 0x08);
            copyTo.Logic_Block_2.OutputDelay_D4 = Convert.ToBoolean(RxData[31] & 0x10);
            copyTo.Logic_Block_2.OutputDelay_D5 = Convert.ToBoolean(RxData[31] & 0x20);
            copyTo.Logic_Block_2.OutputDelay_D6 = Convert.ToBoolean(RxData[31] & 0x40);
            copyTo.Logic_Block_2.OutputDelay_D7 = Convert.ToBoolean(RxData[31] & 0x80);

            // OutputState of block 2 comes from index 32. Example: 0xAA (10101010) makes the
            // odd-numbered bits D1, D3, D5 and D7 true.
            copyTo.Logic_Block_2.OutputState_D0 = Convert.ToBoolean(RxData[32] & 0x01);
            copyTo.Logic_Block_2.OutputState_D1 = Convert.ToBoolean(RxData[32] & 0x02);
            copyTo.Logic_Block_2.OutputState_D2 = Convert.ToBoolean(RxData[32] & 0x04);
            copyTo.Logic_Block_2.OutputState_D3 = Convert.ToBoolean(RxData[32] & 0x08);
            copyTo.Logic_Block_2.OutputState_D4 = Convert.ToBoolean(RxData[32] & 0x10);
            copyTo.Logic_Block_2.OutputState_D5 = Convert.ToBoolean(RxData[32] & 0x20);
            copyTo.Logic_Block_2.OutputState_D6 = Convert.ToBoolean(RxData[32] & 0x40);
            copyTo.Logic_Block_2.OutputState_D7 = Convert.ToBoolean(RxData[32] & 0x80);

            // Flags of block 2 come from index 33, ending this block's flag bytes.
            copyTo.Logic_Block_2.Flags_D0 = Convert.ToBoolean(RxData[33] & 0x01);
            copyTo.Logic_Block_2.Flags_D1 = Convert.ToBoolean(RxData[33] & 0x02);
            copyTo.Logic_Block_2.Flags_D2 = Convert.ToBoolean(RxData[33] & 0x04);
            copyTo.Logic_Block_2.Flags_D3 = Convert.ToBoolean(RxData[33] & 0x08);
            copyTo.Logic_Block_2.Flags_D4 = Convert.ToBoolean(RxData[33] & 0x10);
            copyTo.Logic_Block_2.Flags_D5 = Convert.ToBoolean(RxData[33] & 0x20);
            copyTo.Logic_Block_2.Flags_D6 = Convert.ToBoolean(RxData[33] & 0x40);
            copyTo.Logic_Block_2.Flags_D7 = Convert.ToBoolean(RxData[33] & 0x80);

            // The Timer of block 2 is read at offset 34 = 25 + 9. An overflow in the conversion
            // here stops the copy with blocks 0 to 2 updated and blocks 3 and 4 untouched.
            copyTo.Logic_Block_2.Timer = Convert.ToUInt16(Get16U(RxData, 34));

            // Block 3 starts at 36 = 3 + 3 × 11. Its flag bytes run from 36 to 44 and its Timer
            // pair starts at 45.
            copyTo.Logic_Block_3.SetMask_D0 = Convert.ToBoolean(RxData[36] & 0x01);
            copyTo.Logic_Block_3.SetMask_D1 = Convert.ToBoolean(RxData[36] & 0x02);
            copyTo.Logic_Block_3.SetMask_D2 = Convert.ToBoolean(RxData[36] & 0x04);
            copyTo.Logic_Block_3.SetMask_D3 = Convert.ToBoolean(RxData[36] & 0x08);
            copyTo.Logic_Block_3.SetMask_D4 = Convert.ToBoolean(RxData[36] & 0x10);
            copyTo.Logic_Block_3.SetMask_D5 = Convert.ToBoolean(RxData[36] & 0x20);
            copyTo.Logic_Block_3.SetMask_D6 = Convert.ToBoolean(RxData[36] & 0x40);
            copyTo.Logic_Block_3.SetMask_D7 = Convert.ToBoolean(RxData[36] & 0x80);

            // SetPattern of block 3 comes from index 37.
            copyTo.Logic_Block_3.SetPattern_D0 = Convert.ToBoolean(RxData[37] & 0x01);
            copyTo.Logic_Block_3.SetPattern_D1 = Convert.ToBoolean(RxData[37] & 0x02);
            copyTo.Logic_Block_3.SetPattern_D2 = Convert.ToBoolean(RxData[37] & 0x04);
            copyTo.Logic_Block_3.SetPattern_D3 = Convert.ToBoolean(RxData[37] & 0x08);
            copyTo.Logic_Block_3.SetPattern_D4 = Convert.ToBoolean(RxData[37] & 0x10);
            copyTo.Logic_Block_3.SetPattern_D5 = Convert.ToBoolean(RxData[37] & 0x20);
            copyTo.Logic_Block_3.SetPattern_D6 = Convert.ToBoolean(RxData[37] & 0x40);
            copyTo.Logic_Block_3.SetPattern_D7 = Convert.ToBoolean(RxData[37] & 0x80);

            // ClearMask of block 3 comes from index 38. Example: 0x02 makes only ClearMask_D1
            // true.
            copyTo.Logic_Block_3.ClearMask_D0 = Convert.ToBoolean(RxData[38] & 0x01);
            copyTo.Logic_Block_3.ClearMask_D1 = Convert.ToBoolean(RxData[38] & 0x02);
            copyTo.Logic_Block_3.ClearMask_D2 = Convert.ToBoolean(RxData[38] & 0x04);
            copyTo.Logic_Block_3.ClearMask_D3 = Convert.ToBoolean(RxData[38] & 0x08);
            copyTo.Logic_Block_3.ClearMask_D4 = Convert.ToBoolean(RxData[38] & 0x10);
            copyTo.Logic_Block_3.ClearMask_D5 = Convert.ToBoolean(RxData[38] & 0x20);
            copyTo.Logic_Block_3.ClearMask_D6 = Convert.ToBoolean(RxData[38] & 0x40);
            copyTo.Logic_Block_3.ClearMask_D7 = Convert.ToBoolean(RxData[38] & 0x80);

            // ClearPattern of block 3 comes from index 39.
            copyTo.Logic_Block_3.ClearPattern_D0 = Convert.ToBoolean(RxData[39] & 0x01);
            copyTo.Logic_Block_3.ClearPattern_D1 = Convert.ToBoolean(RxData[39] & 0x02);
            copyTo.Logic_Block_3.ClearPattern_D2 = Convert.ToBoolean(RxData[39] & 0x04);
            copyTo.Logic_Block_3.ClearPattern_D3 = Convert.ToBoolean(RxData[39] & 0x08);
            copyTo.Logic_Block_3.ClearPattern_D4 = Convert.ToBoolean(RxData[39] & 0x10);
            copyTo.Logic_Block_3.ClearPattern_D5 = Convert.ToBoolean(RxData[39] & 0x20);
            copyTo.Logic_Block_3.ClearPattern_D6 = Convert.ToBoolean(RxData[39] & 0x40);
            copyTo.Logic_Block_3.ClearPattern_D7 = Convert.ToBoolean(RxData[39] & 0x80);

            // StateMask of block 3 comes from index 40 (36 + 4).
            copyTo.Logic_Block_3.StateMask_D0 = Convert.ToBoolean(RxData[40] & 0x01);
            copyTo.Logic_Block_3.StateMask_D1 = Convert.ToBoolean(RxData[40] & 0x02);
            copyTo.Logic_Block_3.StateMask_D2 = Convert.ToBoolean(RxData[40] & 0x04);
            copyTo.Logic_Block_3.StateMask_D3 = Convert.ToBoolean(RxData[40] & 0x08);
            copyTo.Logic_Block_3.StateMask_D4 = Convert.ToBoolean(RxData[40] & 0x10);
            copyTo.Logic_Block_3.StateMask_D5 = Convert.ToBoolean(RxData[40] & 0x20);
            copyTo.Logic_Block_3.StateMask_D6 = Convert.ToBoolean(RxData[40] & 0x40);
            copyTo.Logic_Block_3.StateMask_D7 = Convert.ToBoolean(RxData[40] & 0x80);

            // StatePattern of block 3 comes from index 41.
            copyTo.Logic_Block_3.StatePattern_D0 = Convert.ToBoolean(RxData[41] & 0x01);
            copyTo.Logic_Block_3.StatePattern_D1 = Convert.ToBoolean(RxData[41] & 0x02);
            copyTo.Logic_Block_3.StatePattern_D2 = Convert.ToBoolean(RxData[41] & 0x04);
            copyTo.Logic_Block_3.StatePattern_D3 = Convert.ToBoolean(RxData[41] & 0x08);
            copyTo.Logic_Block_3.StatePattern_D4 = Convert.ToBoolean(RxData[41] & 0x10);
            copyTo.Logic_Block_3.StatePattern_D5 = Convert.ToBoolean(RxData[41] & 0x20);
            copyTo.Logic_Block_3.StatePattern_D6 = Convert.ToBoolean(RxData[41] & 0x40);
            copyTo.Logic_Block_3.StatePattern_D7 = Convert.ToBoolean(RxData[41] & 0x80);

            // OutputDelay of block 3 comes from index 42. Example: 0x40 makes only OutputDelay_D6
            // true.
            copyTo.Logic_Block_3.OutputDelay_D0 = Convert.ToBoolean(RxData[42] & 0x01);
            copyTo.Logic_Block_3.OutputDelay_D1 = Convert.ToBoolean(RxData[42] & 0x02);
            copyTo.Logic_Block_3.OutputDelay_D2 = Convert.ToBoolean(RxData[42] & 0x04);
            copyTo.Logic_Block_3.OutputDelay_D3 = Convert.ToBoolean(RxData[42] & 0x08);
            copyTo.Logic_Block_3.OutputDelay_D4 = Convert.ToBoolean(RxData[42] & 0x10);
            copyTo.Logic_Block_3.OutputDelay_D5 = Convert.ToBoolean(RxData[42] & 0x20);
            copyTo.Logic_Block_3.OutputDelay_D6 = Convert.ToBoolean(RxData[42] & 0x40);
            copyTo.Logic_Block_3.OutputDelay_D7 = Convert.ToBoolean(RxData[42] & 0x80);

            // OutputState of block 3 comes from index 43.
            copyTo.Logic_Block_3.OutputState_D0 = Convert.ToBoolean(RxData[43] & 0x01);
            copyTo.Logic_Block_3.OutputState_D1 = Convert.ToBoolean(RxData[43] & 0x02);
            copyTo.Logic_Block_3.OutputState_D2 = Convert.ToBoolean(RxData[43] & 0x04);
            copyTo.Logic_Block_3.OutputState_D3 = Convert.ToBoolean(RxData[43] & 0x08);
            copyTo.Logic_Block_3.OutputState_D4 = Convert.ToBoolean(RxData[43] & 0x10);
            copyTo.Logic_Block_3.OutputState_D5 = Convert.ToBoolean(RxData[43] & 0x20);
            copyTo.Logic_Block_3.OutputState_D6 = Convert.ToBoolean(RxData[43] & 0x40);
            copyTo.Logic_Block_3.OutputState_D7 = Convert.ToBoolean(RxData[43] & 0x80);

            // Flags of block 3 come from index 44, the ninth and last flag byte of this block.
            copyTo.Logic_Block_3.Flags_D0 = Convert.ToBoolean(RxData[44] & 0x01);
            copyTo.Logic_Block_3.Flags_D1 = Convert.ToBoolean(RxData[44] & 0x02);
            copyTo.Logic_Block_3.Flags_D2 = Convert.ToBoolean(RxData[44] & 0x04);
            copyTo.Logic_Block_3.Flags_D3 = Convert.ToBoolean(RxData[44] & 0x08);
            copyTo.Logic_Block_3.Flags_D4 = Convert.ToBoolean(RxData[44] & 0x10);
            copyTo.Logic_Block_3.Flags_D5 = Convert.ToBoolean(RxData[44] & 0x20);
            copyTo.Logic_Block_3.Flags_D6 = Convert.ToBoolean(RxData[44] & 0x40);
            copyTo.Logic_Block_3.Flags_D7 = Convert.ToBoolean(RxData[44] & 0x80);

            // The Timer of block 3 is taken at offset 45 = 36 + 9, using the same Get16U call and
            // conversion as the other blocks.
            copyTo.Logic_Block_3.Timer = Convert.ToUInt16(Get16U(RxData, 45));

            // Block 4, the last one, starts at 47 = 3 + 4 × 11. Its flag bytes run from 47 to 55,
            // which makes index 55 the highest index this method reads directly.
            copyTo.Logic_Block_4.SetMask_D0 = Convert.ToBoolean(RxData[47] & 0x01);
            copyTo.Logic_Block_4.SetMask_D1 = Convert.ToBoolean(RxData[47] & 0x02);
            copyTo.Logic_Block_4.SetMask_D2 = Convert.ToBoolean(RxData[47] & 0x04);
            copyTo.Logic_Block_4.SetMask_D3 = Convert.ToBoolean(RxData[47] & 0x08);
            copyTo.Logic_Block_4.SetMask_D4 = Convert.ToBoolean(RxData[47] & 0x10);
            copyTo.Logic_Block_4.SetMask_D5 = Convert.ToBoolean(RxData[47] & 0x20);
            copyTo.Logic_Block_4.SetMask_D6 = Convert.ToBoolean(RxData[47] & 0x40);
            copyTo.Logic_Block_4.SetMask_D7 = Convert.ToBoolean(RxData[47] & 0x80);

            // SetPattern of block 4 comes from index 48.
            copyTo.Logic_Block_4.SetPattern_D0 = Convert.ToBoolean(RxData[48] & 0x01);
            copyTo.Logic_Block_4.SetPattern_D1 = Convert.ToBoolean(RxData[48] & 0x02);
            copyTo.Logic_Block_4.SetPattern_D2 = Convert.ToBoolean(RxData[48] & 0x04);
            copyTo.Logic_Block_4.SetPattern_D3 = Convert.ToBoolean(RxData[48] & 0x08);
            copyTo.Logic_Block_4.SetPattern_D4 = Convert.ToBoolean(RxData[48] & 0x10);
            copyTo.Logic_Block_4.SetPattern_D5 = Convert.ToBoolean(RxData[48] & 0x20);
            copyTo.Logic_Block_4.SetPattern_D6 = Convert.ToBoolean(RxData[48] & 0x40);
            copyTo.Logic_Block_4.SetPattern_D7 = Convert.ToBoolean(RxData[48] & 0x80);

            // ClearMask of block 4 comes from index 49.
            copyTo.Logic_Block_4.ClearMask_D0 = Convert.ToBoolean(RxData[49] & 0x01);
            copyTo.Logic_Block_4.ClearMask_D1 = Convert.ToBoolean(RxData[49] & 0x02);
            copyTo.Logic_Block_4.ClearMask_D2 = Convert.ToBoolean(RxData[49] & 0x04);
            copyTo.Logic_Block_4.ClearMask_D3 = Convert.ToBoolean(RxData[49] & 0x08);
            copyTo.Logic_Block_4.ClearMask_D4 = Convert.ToBoolean(RxData[49] & 0x10);
            copyTo.Logic_Block_4.ClearMask_D5 = Convert.ToBoolean(RxData[49] & 0x20);
            copyTo.Logic_Block_4.ClearMask_D6 = Convert.ToBoolean(RxData[49] & 0x40);
            copyTo.Logic_Block_4.ClearMask_D7 = Convert.ToBoolean(RxData[49] & 0x80);


            // ClearPattern of block 4 comes from index 50. Example: 0x03 makes ClearPattern_D0 and
            // ClearPattern_D1 true.
            copyTo.Logic_Block_4.ClearPattern_D0 = Convert.ToBoolean(RxData[50] & 0x01);
            copyTo.Logic_Block_4.ClearPattern_D1 = Convert.ToBoolean(RxData[50] & 0x02);
            copyTo.Logic_Block_4.ClearPattern_D2 = Convert.ToBoolean(RxData[50] & 0x04);
            copyTo.Logic_Block_4.ClearPattern_D3 = Convert.ToBoolean(RxData[50] & 0x08);
            copyTo.Logic_Block_4.ClearPattern_D4 = Convert.ToBoolean(RxData[50] & 0x10);
            copyTo.Logic_Block_4.ClearPattern_D5 = Convert.ToBoolean(RxData[50] & 0x20);
            copyTo.Logic_Block_4.ClearPattern_D6 = Convert.ToBoolean(RxData[50] & 0x40);
            copyTo.Logic_Block_4.ClearPattern_D7 = Convert.ToBoolean(RxData[50] & 0x80);
            
            // StateMask of block 4 comes from index 51 (47 + 4).
            copyTo.Logic_Block_4.StateMask_D0 = Convert.ToBoolean(RxData[51] & 0x01);
            copyTo.Logic_Block_4.StateMask_D1 = Convert.ToBoolean(RxData[51] & 0x02);
            copyTo.Logic_Block_4.StateMask_D2 = Convert.ToBoolean(RxData[51] & 0x04);
            copyTo.Logic_Block_4.StateMask_D3 = Convert.ToBoolean(RxData[51] & 0x08);
            copyTo.Logic_Block_4.StateMask_D4 = Convert.ToBoolean(RxData[51] & 0x10);
            copyTo.Logic_Block_4.StateMask_D5 = Convert.ToBoolean(RxData[51] & 0x20);
            copyTo.Logic_Block_4.StateMask_D6 = Convert.ToBoolean(RxData[51] & 0x40);
            copyTo.Logic_Block_4.StateMask_D7 = Convert.ToBoolean(RxData[51] & 0x80);

            // StatePattern of block 4 comes from index 52.
            copyTo.Logic_Block_4.StatePattern_D0 = Convert.ToBoolean(RxData[52] & 0x01);
            copyTo.Logic_Block_4.StatePattern_D1 = Convert.ToBoolean(RxData[52] & 0x02);
            copyTo.Logic_Block_4.StatePattern_D2 = Convert.ToBoolean(RxData[52] & 0x04);
            copyTo.Logic_Block_4.StatePattern_D3 = Convert.ToBoolean(RxData[52] & 0x08);
            copyTo.Logic_Block_4.StatePattern_D4 = Convert.ToBoolean(RxData[52] & 0x10);
            copyTo.Logic_Block_4.StatePattern_D5 = Convert.ToBoolean(RxData[52] & 0x20);
            copyTo.Logic_Block_4.StatePattern_D6 = Convert.ToBoolean(RxData[52] & 0x40);
            copyTo.Logic_Block_4.StatePattern_D7 = Convert.ToBoolean(RxData[52] & 0x80);

            // OutputDelay of block 4 comes from index 53.
            copyTo.Logic_Block_4.OutputDelay_D0 = Convert.ToBoolean(RxData[53] & 0x01);
            copyTo.Logic_Block_4.OutputDelay_D1 = Convert.ToBoolean(RxData[53] & 0x02);
            copyTo.Logic_Block_4.OutputDelay_D2 = Convert.ToBoolean(RxData[53] & 0x04);
            copyTo.Logic_Block_4.OutputDelay_D3 = Convert.ToBoolean(RxData[53] & 0x08);
            copyTo.Logic_Block_4.OutputDelay_D4 = Convert.ToBoolean(RxData[53] & 0x10);
            copyTo.Logic_Block_4.OutputDelay_D5 = Convert.ToBoolean(RxData[53] & 0x20);
            copyTo.Logic_Block_4.OutputDelay_D6 = Convert.ToBoolean(RxData[53] & 0x40);
            copyTo.Logic_Block_4.OutputDelay_D7 = Convert.ToBoolean(RxData[53] & 0x80);

            // OutputState of block 4 comes from index 54. Example: 0x20 makes only OutputState_D5
            // true.
            copyTo.Logic_Block_4.OutputState_D0 = Convert.ToBoolean(RxData[54] & 0x01);
            copyTo.Logic_Block_4.OutputState_D1 = Convert.ToBoolean(RxData[54] & 0x02);
            copyTo.Logic_Block_4.OutputState_D2 = Convert.ToBoolean(RxData[54] & 0x04);
            copyTo.Logic_Block_4.OutputState_D3 = Convert.ToBoolean(RxData[54] & 0x08);
            copyTo.Logic_Block_4.OutputState_D4 = Convert.ToBoolean(RxData[54] & 0x10);
            copyTo.Logic_Block_4.OutputState_D5 = Convert.ToBoolean(RxData[54] & 0x20);
            copyTo.Logic_Block_4.OutputState_D6 = Convert.ToBoolean(RxData[54] & 0x40);
            copyTo.Logic_Block_4.OutputState_D7 = Convert.ToBoolean(RxData[54] & 0x80);

            // Flags of block 4 come from index 55. If RxData has exactly 55 elements, this group
            // throws IndexOutOfRangeException after blocks 0 to 3 are fully written.
            copyTo.Logic_Block_4.Flags_D0 = Convert.ToBoolean(RxData[55] & 0x01);
            copyTo.Logic_Block_4.Flags_D1 = Convert.ToBoolean(RxData[55] & 0x02);
            copyTo.Logic_Block_4.Flags_D2 = Convert.ToBoolean(RxData[55] & 0x04);
            copyTo.Logic_Block_4.Flags_D3 = Convert.ToBoolean(RxData[55] & 0x08);
            copyTo.Logic_Block_4.Flags_D4 = Convert.ToBoolean(RxData[55] & 0x10);
            copyTo.Logic_Block_4.Flags_D5 = Convert.ToBoolean(RxData[55] & 0x20);
            copyTo.Logic_Block_4.Flags_D6 = Convert.ToBoolean(RxData[55] & 0x40);
            copyTo.Logic_Block_4.Flags_D7 = Convert.ToBoolean(RxData[55] & 0x80);
            
            // The final Timer is read at offset 56 = 47 + 9, the farthest point this method hands
            // to Get16U. The buffer must therefore extend at least that far, and past it as far as
            // Get16U reads, for the copy to finish.
            copyTo.Logic_Block_4.Timer = Convert.ToUInt16(Get16U(RxData, 56));

        }
    }
}
