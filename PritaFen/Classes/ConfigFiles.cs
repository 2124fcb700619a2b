/*
 * Reads a binary configuration file into a set of fields and writes those fields back out as bytes
 * in the same word order. FileBytes loads the file and, unless MainWindow.controllerIsDZC is set,
 * ParseEZLEZD walks it with the shared cursor ByteNumber, taking each value as a four-byte
 * little-endian word through AddBytes and the model text through ReadString. SaveData resets that
 * cursor and rebuilds m_BytesToFile through DataToBytes and WriteString, then stores a 16-bit byte
 * sum at offsets 16 and 17. GetConfigFileNames writes the names of the files in the defaults
 * folder to models.lst. ReadModelNames then loads each listed file to collect its model text, so
 * it needs that list to exist and leaves the instance holding the last file's fields. Most methods
 * catch errors and log them through MainWindow.logFile instead of throwing.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.FileIO;
using System;

namespace PritaFen.Classes
{
    /// <summary>
    /// One instance holds the fields of a single configuration at a time. Parsing and SaveData both
    /// read or write those same fields and the one cursor, so calls on one instance must not
    /// overlap.
    /// </summary>
    public class ConfigFiles
    {
        /// <summary>
        /// Class to manage and move data in (to) the configuration files.
        /// </summary>

        #region Variables
        private long ByteNumber;

        /// <summary>
        /// Raw bytes of the file most recently read by FileBytes, which is also the array that
        /// method returns.
        /// </summary>
        protected byte[] m_FileBytes;
        /// <summary>
        /// Index of the last byte (length minus one), not a count; AddBytes stops reading once
        /// ByteNumber passes it.
        /// </summary>
        protected int m_TotalBytes;

        // EZLogic
        protected int m_MajorVersion;
        protected int m_MinorVersion;
        protected int m_DataLength;
        protected int m_EOHPtr;
        /// <summary>
        /// Kept as long because SaveData accumulates the whole byte sum here. Only the low 16 bits
        /// of that sum go into the file; after parsing, this holds the stored word.
        /// </summary>
        protected long m_Checksum;
        protected int m_Type;
        protected int m_ModelLength;
        protected string m_Model;
        protected int m_SleepTimer;
        protected int m_SingulateSlug;
        protected int m_ZoneOutputMode;
        protected int m_JamProtection;
        protected int m_DiffuseSensitivity;
        protected int m_ZoneOperatingMode;
        protected int m_SensorConfiguration;
        protected int m_ZoneStopMode;
        protected int m_AccumulationDelay;
        protected int m_LoadingTimer;
        protected int m_UnloadingTimer;
        protected int m_AuxInMode;
        protected int m_AuxOutMode;
        protected int m_TransOutPolarity;
        protected int m_BlockedStoppedPolarity;
        protected int m_LogicOutPolarity;
        protected int m_AuxOutPolarity;
        protected int m_ZoneStopPolarity;
        /// <summary>
        /// These four-element arrays are filled block by block, ten words per logic block, not
        /// array by array; ResizeLogicBlocks can replace them with arrays of another size.
        /// </summary>
        protected byte[] m_SetMask = new byte[4];
        protected byte[] m_SetPattern = new byte[4];
        protected byte[] m_ClearMask = new byte[4];
        protected byte[] m_ClearPattern = new byte[4];
        protected byte[] m_StateMask = new byte[4];
        protected byte[] m_StatePattern = new byte[4];
        protected byte[] m_OutDelay = new byte[4];
        protected byte[] m_OutState = new byte[4];
        protected byte[] m_Flags = new byte[4];
        /// <summary>
        /// Declared as int, but ParseEZLEZD casts each timer word to byte, so only the low 8 bits
        /// survive a read; a stored 300 becomes 44.
        /// </summary>
        protected int[] m_Timer = new int[4];
        protected int[] m_TimerLow = new int[4];
        protected int[] m_TimerHigh = new int[4];
        /// <summary>
        /// The fields from here through m_ChanBPolarity are read and written only when m_Type is 4
        /// or 5.
        /// </summary>
        protected byte m_ZoneLength;
        protected byte m_SpeedCode;
        protected byte[] m_DivertIDMask = new byte[4];
        /// <summary>
        /// The three-element arrays form three blocks of fourteen words each, read and written
        /// block by block.
        /// </summary>
        protected byte[] m_InputSelectRegister1 = new byte[3];
        protected byte[] m_InputSelectRegister2 = new byte[3];
        protected byte[] m_OutputSelectRegister1 = new byte[3];
        protected byte[] m_OutputSelectRegister2 = new byte[3];
        protected byte[] m_TSetMask = new byte[3];
        protected byte[] m_TSetPattern = new byte[3];
        protected byte[] m_TClearMask = new byte[3];
        protected byte[] m_TClearPattern = new byte[3];
        protected byte[] m_TStateMask = new byte[3];
        protected byte[] m_TStatePattern = new byte[3];
        protected byte[] m_TOutDelay = new byte[3];
        protected byte[] m_TOutState = new byte[3];
        protected byte[] m_TFlags = new byte[3];
        protected int[] m_TTimer = new int[3];    
        /// <summary>
        /// Keeps the whole word, unlike m_DivertIDMask, which is cut to a byte; in the file, masks
        /// and IDs alternate as four pairs.
        /// </summary>
        protected int[] m_DivertID = new int[4];
        /// <summary>
        /// Stored as a byte, so the IOPOperationMode setter keeps only the low 8 bits of any value
        /// given to it.
        /// </summary>
        protected byte m_IOPOperationMode;
        protected int m_ForceIOP;
        protected int m_ChanAPolarity;
        protected int m_ChanBPolarity;
        /// <summary>
        /// Eight words that come right after the four logic blocks for every type, kept at full int
        /// width.
        /// </summary>
        protected int[] m_IOP = new int[8];
        /// <summary>
        /// Filled only by ReadModelNames; these arrays are null until it has run.
        /// </summary>
        protected string[] m_ModelFilename;
        protected string[] m_ModelTitle;
        /// <summary>
        /// Equals the highest index that ReadModelNames used in ModelFilename and ModelTitle.
        /// </summary>
        protected int m_NumberOfFiles;
        #endregion Variables

        #region Account file datastream and bytes
        /// <summary>
        /// The first DataToBytes call resizes this array, so its starting length neither limits nor
        /// pads the output; SaveData sets the final length.
        /// </summary>
        protected byte[] m_BytesToFile = new byte[295];   //if the zone doesn't have divert or IOP block, the file will be this size
        #endregion File bytes

        #region Functions
        /// <summary>
        /// Reads the whole file named by ConfigFile and returns the instance's own buffer. There is
        /// no catch here, so a missing or unreadable file throws to the caller.
        /// </summary>
        public byte[] FileBytes(string ConfigFile) {
            if (m_FileBytes != null) {
                // Clears the old buffer in place, so any caller still holding an array from an
                // earlier call sees zeros after this call.
                for (int I = 0; I <= m_FileBytes.GetUpperBound(0); I++) m_FileBytes[I] = 0;
            }
            m_FileBytes = Microsoft.VisualBasic.FileIO.FileSystem.ReadAllBytes(ConfigFile);
            // Upper bound, not length: a 300-byte file gives 299.
            m_TotalBytes = m_FileBytes.GetUpperBound(0);
            // When MainWindow.controllerIsDZC is true, nothing is parsed and every field,
            // including m_Model, keeps its earlier value.
            if (!MainWindow.controllerIsDZC) ParseEZLEZD();
            return m_FileBytes;
        }
        #endregion Functions

        #region Properties
        public int MajorVersion {
            get { return m_MajorVersion; }
            set { m_MajorVersion = value; }
        }

        public int MinorVersion {
            get { return m_MinorVersion;  }
            set { m_MinorVersion = value; }
        }

        public int DataLength {
            get { return m_DataLength; }
            set { m_DataLength = value; }
        }

        public int EOHPtr {
            get { return m_EOHPtr;  }
            set { m_EOHPtr = value; }
        }

        /// <summary>
        /// The getter narrows the 64-bit field to int, and the setter widens it back.
        /// </summary>
        public int Checksum {
            get { return (int)m_Checksum; }
            set { m_Checksum = value; }
        }

        public int Type {
            get { return m_Type; }
            set { m_Type = value; }
        }

        public int ModelLength {
            get { return m_ModelLength;  }
            set { m_ModelLength = value; }
        }

        public string Model {
            get { return m_Model;  }
            set { m_Model = value; }
        }

        public int SleepTimer {
            get { return m_SleepTimer; }
            set { m_SleepTimer = value; }
        }

        public int SingulateSlug {
            get { return m_SingulateSlug; }
            set { m_SingulateSlug = value; }
        }

        public int ZoneOutputMode {
            get { return m_ZoneOutputMode; }
            set { m_ZoneOutputMode = value; }
        }

        public int JamProtection {
            get { return m_JamProtection; }
            set { m_JamProtection = value; }
        }

        public int DiffuseSensitivity {
            get { return m_DiffuseSensitivity;  }
            set { m_DiffuseSensitivity = value; }
        }

        public int ZoneOperatingMode {
            get { return m_ZoneOperatingMode;  }
            set { m_ZoneOperatingMode = value; }
        }

        public int SensorConfiguration {
            get { return m_SensorConfiguration; }
            set { m_SensorConfiguration = value; }
        }

        public int ZoneStopMode {
            get { return m_ZoneStopMode; }
            set { m_ZoneStopMode = value; }
        }

        public int AccumulationDelay {
            get { return m_AccumulationDelay;  }
            set { m_AccumulationDelay = value; }
        }

        public int LoadingTimer {
            get { return m_LoadingTimer; }
            set { m_LoadingTimer = value; }
        }

        public int UnloadingTimer {
            get { return m_UnloadingTimer; }
            set { m_UnloadingTimer = value; }
        }

        public int AuxInMode {
            get { return m_AuxInMode;  }
            set { m_AuxInMode = value; }
        }

        public int AuxOutMode {
            get { return m_AuxOutMode;  }
            set { m_AuxOutMode = value; }
        }

        public int TransOutPolarity {
            get { return m_TransOutPolarity; }
            set { m_TransOutPolarity = value; }
        }

        public int BlockedStoppedPolarity {
            get { return m_BlockedStoppedPolarity; }
            set { m_BlockedStoppedPolarity = value; }
        }

        public int LogicOutPolarity {
            get { return m_LogicOutPolarity; }
            set { m_LogicOutPolarity = value; }
        }

        public int AuxOutPolarity {
            get { return m_AuxOutPolarity;  }
            set { m_AuxOutPolarity = value; }
        }

        public int ZoneStopPolarity {
            get { return m_ZoneStopPolarity; }
            set { m_ZoneStopPolarity = value; }
        }

        public byte[] SetMask {
            get { return m_SetMask; }
            set { m_SetMask = value; }
        }

        public byte[] SetPattern {
            get { return m_SetPattern; }
            set { m_SetPattern = value; }
        }

        public byte[] ClearMask {
            get { return m_ClearMask; }
            set { m_ClearMask = value; }
        }

        public byte[] ClearPattern {
            get { return m_ClearPattern; }
            set { m_ClearPattern = value; }
        }

        public byte[] StateMask {
            get { return m_StateMask; }
            set { m_StateMask = value; }
        }

        public byte[] StatePattern {
            get { return m_StatePattern; }
            set { m_StatePattern = value; }
        }

        public byte[] OutDelay {
            get { return m_OutDelay; }
            set { m_OutDelay = value; }
        }

        public byte[] OutState {
            get { return m_OutState; }
            set { m_OutState = value; }
        }

        public byte[] Flags {
            get { return m_Flags; }
            set { m_Flags = value; }
        }

        public int[] Timer {
            get { return m_Timer; }
            set { m_Timer = value; }
        }

        public byte ZoneLength {
            get { return m_ZoneLength; }
            set { m_ZoneLength = value; }
        }

        public byte SpeedCode {
            get { return m_SpeedCode; }
            set { m_SpeedCode = value; }
        }

        public byte[] DivertIDMask {
            get { return m_DivertIDMask; }
            set { m_DivertIDMask = value; }
        }

        public byte[] InputSelectRegister1 {
            get { return m_InputSelectRegister1; }
            set { m_InputSelectRegister1 = value; }
        }

        public byte[] InputSelectRegister2 {
            get { return m_InputSelectRegister2; }
            set { m_InputSelectRegister2 = value; }
        }

        public byte[] OutputSelectRegister1 {
            get { return m_OutputSelectRegister1; }
            set { m_OutputSelectRegister1 = value; }
        }

        public byte[] OutputSelectRegister2 {
            get { return m_OutputSelectRegister2; }
            set { m_OutputSelectRegister2 = value; }
        }

        public byte[] TSetMask {
            get { return m_TSetMask; }
            set { m_TSetMask = value; }
        }

        public byte[] TSetPattern {
            get { return m_TSetPattern; }
            set { m_TSetPattern = value; }
        }

        public byte[] TClearMask {
            get { return m_TClearMask; }
            set { m_TClearMask = value; }
        }

        public byte[] TClearPattern {
            get { return m_TClearPattern; }
            set { m_TClearPattern = value; }
        }

        public byte[] TStateMask {
            get { return m_TStateMask; }
            set { m_TStateMask = value; }
        }

        public byte[] TStatePattern {
            get { return m_TStatePattern; }
            set { m_TStatePattern = value; }
        }

        public byte[] TOutDelay {
            get { return m_TOutDelay; }
            set { m_TOutDelay = value; }
        }

        public byte[] TOutState {
            get { return m_TOutState; }
            set { m_TOutState = value; }
        }

        public byte[] TFlags {
            get { return m_TFlags; }
            set { m_TFlags = value; }
        }

        public int[] TTimer {
            get { return m_TTimer; }
            set { m_TTimer = value; }
        }

        public int[] DivertID {
            get { return m_DivertID; }
            set { m_DivertID = value; }
        }

        /// <summary>
        /// The setter casts to byte, so 300 is stored as 44; the getter widens it back to int.
        /// </summary>
        public int IOPOperationMode {
            get { return m_IOPOperationMode; }
            set { m_IOPOperationMode = (byte)value; }
        }

        public int ForceIOP {
            get { return m_ForceIOP; }
            set { m_ForceIOP = value; }
        }

        public int ChanAPolarity {
            get { return m_ChanAPolarity; }
            set { m_ChanAPolarity = value; }
        }

        public int ChanBPolarity {
            get { return m_ChanBPolarity; }
            set { m_ChanBPolarity = value; }
        }

        public int[] IOP {
            get { return m_IOP; }
            set { m_IOP = value; }
        }

        /// <summary>
        /// Read-only; ReadModelNames fills it, starting at index 1.
        /// </summary>
        public string[] ModelFilename {
            get { return m_ModelFilename; }
        }

        public string[] ModelTitle {
            get { return m_ModelTitle; }
        }

        public int NumberOfFiles {
            get { return m_NumberOfFiles; }
        }
        #endregion Properties

        /// <summary>
        /// Resets every parsed field, then reads the file from offset 0 as a fixed sequence of
        /// four-byte words. m_Type and m_MajorVersion decide which optional groups are present, so
        /// this order must match SaveData's for a file to round-trip. An exception stops parsing
        /// where it occurs, and any fields not yet reached keep their reset values.
        /// </summary>
        private void ParseEZLEZD() {
            try {
                // Clear the data stream & CRC
                int TotalBytes = 0;

                m_MajorVersion = 0;
                m_MinorVersion = 0;
                m_DataLength = 0;
                m_EOHPtr = 0;
                m_Checksum = 0;

                m_Type = 0;
                m_ModelLength = 0;
                m_Model = "";
                m_SleepTimer = 0;
                m_SingulateSlug = 0;
                m_ZoneOutputMode = 0;
                m_JamProtection  = 0;
                m_DiffuseSensitivity = 0;
                m_ZoneOperatingMode = 0;
                m_SensorConfiguration = 0;
                m_ZoneStopMode = 0;
                m_AccumulationDelay = 0;
                m_LoadingTimer = 0;
                m_UnloadingTimer = 0;
                m_AuxInMode = 0;
                m_AuxOutMode = 0;
                m_TransOutPolarity = 0;
                m_BlockedStoppedPolarity = 0;
                m_LogicOutPolarity = 0;
                m_AuxOutPolarity = 0;
                m_ZoneStopPolarity = 0;
                Array.Clear(m_SetMask, 0, 4);
                Array.Clear(m_SetPattern, 0, 4);
                Array.Clear(m_ClearMask, 0, 4);
                Array.Clear(m_ClearPattern, 0, 4);
                Array.Clear(m_StateMask, 0, 4);
                Array.Clear(m_StatePattern, 0, 4);
                Array.Clear(m_OutDelay, 0, 4);
                Array.Clear(m_OutState, 0, 4);
                Array.Clear(m_Flags, 0, 4);
                Array.Clear(m_Timer, 0, 4);
                // Each block's output state defaults to 0xF0. The read loop below overwrites all
                // four entries, so this default remains only if parsing throws before reaching
                // that loop.
                for (int X = 0; X <= 3; X++) m_OutState[X] = 0xF0;
                for (int X = 0; X <= 7; X++) m_IOP[X] = 0;
                m_ZoneLength = 0;
                m_SpeedCode = 0;
                Array.Clear(m_DivertIDMask, 0, 4);
                Array.Clear(m_InputSelectRegister1, 0, 3);
                Array.Clear(m_InputSelectRegister2, 0, 3);
                Array.Clear(m_OutputSelectRegister1, 0, 3);
                Array.Clear(m_OutputSelectRegister2, 0, 3);
                Array.Clear(m_TSetMask, 0, 3);
                Array.Clear(m_TSetPattern, 0, 3);
                Array.Clear(m_TClearMask, 0, 3);
                Array.Clear(m_TClearPattern, 0, 3);
                Array.Clear(m_TStateMask, 0, 3);
                Array.Clear(m_TStatePattern, 0, 3);
                Array.Clear(m_TOutDelay, 0, 3);
                Array.Clear(m_TOutState, 0, 3);
                Array.Clear(m_TFlags, 0, 3);
                Array.Clear(m_TTimer, 0, 3);
                Array.Clear(m_DivertID, 0, 4);
                m_IOPOperationMode = 0;
                m_ForceIOP = 0;
                m_ChanAPolarity = 0;
                m_ChanBPolarity = 0;

                // Rewinds the shared cursor. The first five words form the header, which puts the
                // checksum word at byte offset 16, where SaveData writes the sum.
                ByteNumber = 0;
                m_MajorVersion = (int)AddBytes();
                m_MinorVersion = (int)AddBytes();
                m_DataLength = (int)AddBytes();
                m_EOHPtr = (int)AddBytes();
                m_Checksum = AddBytes();    
                m_Type = (int)AddBytes();
                // Only types 1 and 5 carry a length word followed by that many text bytes.
                // ReadString does not pad to four bytes, so with a length of 5 the text occupies
                // offsets 28 to 32 and the next word starts at 33.
                if (m_Type == 1 || m_Type == 5) {
                    m_ModelLength = (int)AddBytes();
                    m_Model = ReadString(m_ModelLength);
                }
                m_SleepTimer = (int)AddBytes();
                m_SingulateSlug = (int)AddBytes();
                m_ZoneOutputMode = (int)AddBytes();
                // For major version 1, several settings sit in the upper bits of their word and
                // are shifted down by integer division. Dividing by 16 drops four bits, so a
                // stored 0x30 gives ZoneOutputMode 3; dividing by 32 drops five bits and by 4
                // drops two.
                if (m_MajorVersion == 1) m_ZoneOutputMode /= 16;
                m_JamProtection = (int)AddBytes();
                if (m_MajorVersion == 1) m_JamProtection /= 32;
                m_DiffuseSensitivity = (int)AddBytes();
                if (m_MajorVersion == 1) m_DiffuseSensitivity /= 32;
                m_ZoneOperatingMode = (int)AddBytes();
                if (m_MajorVersion == 1) m_ZoneOperatingMode /= 4;
                m_SensorConfiguration = (int)AddBytes();
                m_ZoneStopMode = (int)AddBytes();
                m_AccumulationDelay = (int)AddBytes();
                if (m_MajorVersion == 1) m_AccumulationDelay /= 4;
                m_LoadingTimer = (int)AddBytes();
                m_UnloadingTimer = (int)AddBytes();
                m_AuxInMode = (int)AddBytes();
                m_AuxOutMode = (int)AddBytes();
                // The five polarity words exist only when the major version is above 1. For
                // version 1 they stay 0 and the logic blocks start five words earlier.
                if (m_MajorVersion > 1) {
                    m_TransOutPolarity = (int)AddBytes();               // To get to these public variables
                    m_BlockedStoppedPolarity = (int)AddBytes();         // need to add a public declare variable
                    m_LogicOutPolarity = (int)AddBytes();
                    m_AuxOutPolarity = (int)AddBytes();
                    m_ZoneStopPolarity = (int)AddBytes();
                }
                // Four logic blocks of ten words each, read in block order; every value is cut to
                // its low byte by the cast.
                for (int I = 0; I <= 3; I++) {
                    m_SetMask[I] = (byte)AddBytes();
                    m_SetPattern[I] = (byte)AddBytes();
                    m_ClearMask[I] = (byte)AddBytes();
                    m_ClearPattern[I] = (byte)AddBytes();
                    m_StateMask[I] = (byte)AddBytes();
                    m_StatePattern[I] = (byte)AddBytes();
                    m_OutDelay[I] = (byte)AddBytes();
                    m_OutState[I] = (byte)AddBytes();
                    m_Flags[I] = (byte)AddBytes();
                    m_Timer[I] = (byte)AddBytes();
                }
                // These eight words are present for every type.
                for (int I = 0; I <= 7; I++) m_IOP[I] = (int)AddBytes();
                // Types 4 and 5 add zone length, speed code, four mask/ID pairs, three
                // fourteen-word blocks and four IOP mode words. For other types the data ends
                // here.
                if (m_Type == 4 || m_Type == 5)
                {
                    m_ZoneLength = (byte)AddBytes();
                    m_SpeedCode = (byte)AddBytes();
                    for (int I = 0; I <= 3; I++)
                    {
                        m_DivertIDMask[I] = (byte)AddBytes();
                        m_DivertID[I] = (int)AddBytes();
                    }
                    for (int I = 0; I <= 2; I++)
                    {
                        m_InputSelectRegister1[I] = (byte)AddBytes();
                        m_InputSelectRegister2[I] = (byte)AddBytes();
                        m_OutputSelectRegister1[I] = (byte)AddBytes();
                        m_OutputSelectRegister2[I] = (byte)AddBytes();
                        m_TSetMask[I] = (byte)AddBytes();
                        m_TSetPattern[I] = (byte)AddBytes();
                        m_TClearMask[I] = (byte)AddBytes();
                        m_TClearPattern[I] = (byte)AddBytes();
                        m_TStateMask[I] = (byte)AddBytes();
                        m_TStatePattern[I] = (byte)AddBytes();
                        m_TOutDelay[I] = (byte)AddBytes();
                        m_TOutState[I] = (byte)AddBytes();
                        m_TFlags[I] = (byte)AddBytes();
                        m_TTimer[I] = (byte)AddBytes();
                    }
                    m_IOPOperationMode = (byte)AddBytes();
                    m_ForceIOP = (byte)AddBytes();
                    m_ChanAPolarity = (byte)AddBytes();
                    m_ChanBPolarity = (byte)AddBytes();
                }
                // CRC
                for (long I = 0; I <= m_FileBytes.GetUpperBound(0); I++) TotalBytes = (int)(TotalBytes + m_FileBytes[I]);
                TotalBytes = TotalBytes - m_FileBytes[16] - m_FileBytes[17];
            }
            catch (Exception ex) {
                // Nothing is rethrown, so FileBytes still returns the bytes and callers cannot
                // tell that parsing stopped early.
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ParseEZLEZD - ConfigFiles", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Reads one little-endian 32-bit word at ByteNumber and advances the cursor by four; the
        /// bytes 0x34 0x12 0x00 0x00 give 4660.
        /// </summary>
        private long AddBytes() {
            long TempBytes = 0;
            try {
                // Past the last byte it returns 0 without advancing, so reading beyond the end of
                // a short file yields zeros instead of exceptions.
                if (ByteNumber > m_TotalBytes) return TempBytes;
                // If one to three bytes remain, an index goes out of range. The catch logs it, 0
                // is returned and the cursor stays put, so every later call fails the same way.
                TempBytes = m_FileBytes[ByteNumber] + m_FileBytes[ByteNumber + 1] * 256 + m_FileBytes[ByteNumber + 2] * 65536 + m_FileBytes[ByteNumber + 3] * 16777216;
                ByteNumber = ByteNumber + 4;            
            }
            catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "AddBytes - ConfigFiles", " ", ex.Message, DateTime.Now.ToString());
            }
            return TempBytes;
        }

        /// <summary>
        /// Turns ByteCount bytes at the cursor into characters one at a time through Strings.Chr,
        /// then advances the cursor by ByteCount; a count of 0 returns an empty string and leaves
        /// the cursor in place. If an index runs past the buffer, the characters built so far are
        /// returned and the cursor does not move.
        /// </summary>
        private string ReadString(int ByteCount) {
            string TempString = "";
            try {
                for(int I = 0; I <= ByteCount - 1; I++) TempString += Strings.Chr(m_FileBytes[ByteNumber + I]).ToString();
                ByteNumber = ByteNumber + ByteCount;
            }
            catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadString - ConfigFiles", " ", ex.Message, DateTime.Now.ToString());
            }
            return TempString;
        }

        /// <summary>
        /// Rebuilds models.lst in the application folder with one line for each normal file in its
        /// defaults subfolder; OpenMode.Output truncates any previous list.
        /// </summary>
        public void GetConfigFileNames() {
            try {
                string LSTFile = AppDomain.CurrentDomain.BaseDirectory + "\\models.lst";
                int fileNumber = Microsoft.VisualBasic.FileSystem.FreeFile();
                Microsoft.VisualBasic.FileSystem.FileOpen(fileNumber, LSTFile, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1);

                // Dir with a path starts a new listing and returns the first match. Each later
                // Dir() call returns the next match, and an empty string ends the loop.
                string FileToRead = Microsoft.VisualBasic.FileSystem.Dir(AppDomain.CurrentDomain.BaseDirectory + "\\defaults\\", Microsoft.VisualBasic.FileAttribute.Normal);
                while (FileToRead.Length > 0)
                {
                    // FileSystem.WriteLine encloses strings in double quotes, which is why
                    // ReadModelNames strips the first and last character of each line.
                    if (FileToRead != "." && FileToRead != "..") Microsoft.VisualBasic.FileSystem.WriteLine(fileNumber, FileToRead);
                    FileToRead = Microsoft.VisualBasic.FileSystem.Dir();
                }
                Microsoft.VisualBasic.FileSystem.FileClose(fileNumber);
            }
            catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "GetConfigFileNames", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Loads every file named in models.lst and records the file name in ModelFilename and its
        /// model text in ModelTitle. Each load goes through FileBytes, so afterwards m_FileBytes
        /// and all parsed fields hold the last listed file.
        /// </summary>
        public void ReadModelNames() {
            try {
                int numberOfFiles = 0;
                using (var MyReader = new TextFieldParser(AppDomain.CurrentDomain.BaseDirectory + "\\models.lst"))
                {
                    string line = null;
                    while (!MyReader.EndOfData)
                    {
                        // LineNumber is read before ReadLine, so it is the number of the line
                        // about to be read, starting at 1. Entries therefore go to index 1 upward,
                        // and index 0 of both arrays stays null.
                        numberOfFiles = (int)MyReader.LineNumber;
                        line = MyReader.ReadLine();
                        // Removes the quotes that GetConfigFileNames added: "a.ezl", seven
                        // characters with its quotes, becomes a.ezl.
                        line = Strings.Mid(line, 2, line.Length - 2);

                        // Parsing resets m_Model, so a file whose type is neither 1 nor 5 gets an
                        // empty title.
                        FileBytes(AppDomain.CurrentDomain.BaseDirectory + "\\defaults\\" + line);
                        // Growing by one element per line keeps each array exactly long enough for
                        // the current index.
                        Array.Resize(ref m_ModelFilename, numberOfFiles + 1);
                        Array.Resize(ref m_ModelTitle, numberOfFiles + 1);
                        m_ModelFilename[numberOfFiles] = line;
                        m_ModelTitle[numberOfFiles] = m_Model;
                    }
                }
                // Set only after the whole list has been read. If any step throws, the arrays keep
                // the entries already added but the count keeps its previous value.
                m_NumberOfFiles = numberOfFiles;
            }
            catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "ReadModelNames", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Writes the fields into a fresh m_BytesToFile in the parser's word order, stores a
        /// checksum and returns the array, or returns null if an exception reaches the handler. It
        /// always writes the five polarity words and writes the stored values without multiplying
        /// them back, so its layout depends on m_Type alone.
        /// </summary>
        public byte[] SaveData() {
            try {
                // write data from variables into datastream
                m_Checksum = 0;     // Clear Checksum, it is calculated at the end
                // Rewinds the shared cursor that DataToBytes and WriteString advance.
                ByteNumber = 0;

                DataToBytes(m_MajorVersion);
                DataToBytes(m_MinorVersion);
                DataToBytes(m_DataLength);
                DataToBytes(m_EOHPtr);
                // Written as zero so that the checksum word adds nothing to the sum taken at the
                // end.
                DataToBytes(m_Checksum);
                DataToBytes(m_Type);
                // The text is written using m_ModelLength, so m_Model needs at least that many
                // characters. A shorter string makes Strings.Asc throw inside WriteString, which
                // logs the error and leaves the cursor unmoved, so the next words take the text's
                // place.
                if (m_Type == 1 || m_Type == 5) {
                    DataToBytes(m_ModelLength);
                    WriteString(m_ModelLength, m_Model);
                }
                DataToBytes(m_SleepTimer);
                DataToBytes(m_SingulateSlug);
                DataToBytes(m_ZoneOutputMode);
                DataToBytes(m_JamProtection);
                DataToBytes(m_DiffuseSensitivity);
                DataToBytes(m_ZoneOperatingMode);
                DataToBytes(m_SensorConfiguration);
                DataToBytes(m_ZoneStopMode);
                DataToBytes(m_AccumulationDelay);
                DataToBytes(m_LoadingTimer);
                DataToBytes(m_UnloadingTimer);
                DataToBytes(m_AuxInMode);
                DataToBytes(m_AuxOutMode);
                DataToBytes(m_TransOutPolarity);
                DataToBytes(m_BlockedStoppedPolarity);
                DataToBytes(m_LogicOutPolarity);
                DataToBytes(m_AuxOutPolarity);
                DataToBytes(m_ZoneStopPolarity);
                for (int I = 0; I <= 3; I++) {
                    DataToBytes(m_SetMask[I]);
                    DataToBytes(m_SetPattern[I]);
                    DataToBytes(m_ClearMask[I]);
                    DataToBytes(m_ClearPattern[I]);
                    DataToBytes(m_StateMask[I]);
                    DataToBytes(m_StatePattern[I]);
                    DataToBytes(m_OutDelay[I]);
                    DataToBytes(m_OutState[I]);
                    DataToBytes(m_Flags[I]);
                    DataToBytes(m_Timer[I]);
                }
                for (int I = 0; I <= 7; I++) DataToBytes(m_IOP[I]);
                // Same condition as in the parser: the extended group is written only for types 4
                // and 5.
                if (m_Type == 4 || m_Type == 5) {
                    DataToBytes(m_ZoneLength);
                    DataToBytes(m_SpeedCode);
                    for (int I = 0; I <= 3; I++) {
                        DataToBytes(m_DivertIDMask[I]);
                        DataToBytes(m_DivertID[I]);
                    }
                    for (int I = 0; I <= 2; I++) {
                        DataToBytes(m_InputSelectRegister1[I]);
                        DataToBytes(m_InputSelectRegister2[I]);
                        DataToBytes(m_OutputSelectRegister1[I]);
                        DataToBytes(m_OutputSelectRegister2[I]);
                        DataToBytes(m_TSetMask[I]);
                        DataToBytes(m_TSetPattern[I]);
                        DataToBytes(m_TClearMask[I]);
                        DataToBytes(m_TClearPattern[I]);
                        DataToBytes(m_TStateMask[I]);
                        DataToBytes(m_TStatePattern[I]);
                        DataToBytes(m_TOutDelay[I]);
                        DataToBytes(m_TOutState[I]);
                        DataToBytes(m_TFlags[I]);
                        DataToBytes(m_TTimer[I]);
                    }
                    DataToBytes(m_IOPOperationMode);
                    DataToBytes(m_ForceIOP);
                    DataToBytes(m_ChanAPolarity);
                    DataToBytes(m_ChanBPolarity);
                }
                // Each DataToBytes call leaves the array one byte longer than the data written,
                // and this resize drops that spare byte so the length equals ByteNumber. After two
                // words, for example, ByteNumber is 8 and the array shrinks from 9 to 8 bytes.
                Array.Resize(ref m_BytesToFile, m_BytesToFile.GetUpperBound(0));
                // Sums every byte while the checksum word is still zero, keeping the whole sum in
                // m_Checksum.
                for (int I = 0; I <= m_BytesToFile.GetUpperBound(0); I++) m_Checksum += m_BytesToFile[I];

                // Only the low 16 bits are stored, little-endian, at offsets 16 and 17; bytes 18
                // and 19 stay zero. A sum of 0x1A2B stores 0x2B then 0x1A, and a sum of 0x12345
                // stores 0x45 then 0x23.
                m_BytesToFile[16] = (byte)(m_Checksum & 0xFF);
                m_BytesToFile[17] = (byte)((m_Checksum & 0xFF00) / 256);
                return m_BytesToFile;
            }
            catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "SaveData - ConfigFiles", " ", ex.Message, DateTime.Now.ToString());               
                return null;
            }
        }

        /// <summary>
        /// Appends WriteValue as a little-endian 32-bit word at the cursor. The double is cast to
        /// int, dropping any fraction, so 4660 becomes 0x34 0x12 0x00 0x00. Resizing to ByteNumber
        /// + 5 can shrink the array as well as grow it, and Array.Resize copies the bytes that fit,
        /// so earlier words are kept.
        /// </summary>
        private void DataToBytes(double WriteValue) {
            try {
                Array.Resize(ref m_BytesToFile, (int)ByteNumber + 5);
                m_BytesToFile[ByteNumber] = (byte)((int)WriteValue & 0xFF);                          //LSB.
                m_BytesToFile[ByteNumber + 1] = (byte)(((int)WriteValue & 0xFF00) / 256);  //Middle Low
                m_BytesToFile[ByteNumber + 2] = (byte)(((int)WriteValue & 0xFF0000) / 65536);  //Middle High
                // The int is widened to long for this mask, so a negative value still yields its
                // top byte; -1 writes 0xFF in all four positions.
                m_BytesToFile[ByteNumber + 3] = (byte)(((int)WriteValue & 0xFF000000L) / 16777216L);          //MSB
                ByteNumber = ByteNumber + 4;
            }
            catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "DataToBytes - ConfigFiles", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Writes StringLength characters of StringData, one byte each through Strings.Asc, with no
        /// padding to a word boundary, then advances the cursor. Like DataToBytes, it leaves one
        /// spare byte at the end of the array.
        /// </summary>
        private void WriteString(double StringLength, string StringData) {
            try {
                Array.Resize(ref m_BytesToFile, (int)ByteNumber + (int)StringLength + 1);
                for (int I = 0; I <= StringLength - 1; I++) m_BytesToFile[ByteNumber + I] = (byte)Strings.Asc(Strings.Mid(StringData, I + 1, 1));
                ByteNumber += (long)StringLength;
            }
            catch (Exception ex) {
                MainWindow.logFile.AddToXMLIfException(MainWindow.modelNum, "WriteString - ConfigFiles", " ", ex.Message, DateTime.Now.ToString());
            }
        }

        /// <summary>
        /// Replaces the logic-block arrays with new zero-filled arrays of the given size; arrays
        /// already obtained through the properties still point to the old ones. ParseEZLEZD and
        /// SaveData address elements 0 to 3, so a size below 4 makes them throw into their
        /// handlers, and elements beyond 3 are never read or written.
        /// </summary>
        public void ResizeLogicBlocks(int size) {
            m_SetMask = new byte[size];
            m_SetPattern = new byte[size];
            m_ClearMask = new byte[size];
            m_ClearPattern = new byte[size];
            m_StateMask = new byte[size];
            m_StatePattern = new byte[size];
            m_OutDelay = new byte[size];
            m_OutState = new byte[size];
            m_Flags = new byte[size];
            m_Timer = new int[size];
            m_TimerLow = new int[size];
            m_TimerHigh = new int[size];
        }
    }
}
