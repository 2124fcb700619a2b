/*
 * Collects recipients and attachments in two lists, then SendMailPopup copies each list into an
 * unmanaged array, passes both arrays to MAPISendMail inside one message, and frees them once the
 * call returns. The Add methods must be called before SendMailPopup. Nothing here clears the
 * lists, so a later SendMailPopup on the same instance includes everything added before.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace PritaFen.Classes
{
    /// <summary>
    /// Opens the user's mail program through Simple MAPI with a message ready to send. The user
    /// sends it; nothing is sent from here.
    /// </summary>
    public class EmailClient
    {
        /// <summary>
        /// Simple MAPI recipient classes. The two flags are ORed into 0x9, which lets the mail
        /// program ask the user to log on and shows its compose window.
        /// </summary>
        private const int MAPI_TO = 1;
        private const int MAPI_BCC = 3;
        private const int MAPI_LOGON_UI = 0x1;
        private const int MAPI_DIALOG = 0x8;

        private readonly List<MapiRecipDesc> recipients = new List<MapiRecipDesc>();
        private readonly List<MapiFileDesc> attachments = new List<MapiFileDesc>();

        public void AddAttachment(string path)
        {
            // A position of -1 tells Simple MAPI not to place the attachment inside the body text.
            attachments.Add(new MapiFileDesc { position = -1, path = path });
        }

        public void AddRecipientTo(string email)
        {
            recipients.Add(new MapiRecipDesc { recipClass = MAPI_TO, name = email, address = "SMTP:" + email });
        }

        public void AddRecipientBCC(string email)
        {
            recipients.Add(new MapiRecipDesc { recipClass = MAPI_BCC, name = email, address = "SMTP:" + email });
        }

        /// <summary>
        /// Shows the mail program's compose window. It returns once the user has sent or closed
        /// it.
        /// </summary>
        public void SendMailPopup(string subject, string body)
        {
            MapiMessage message = new MapiMessage
            {
                subject = subject,
                noteText = body,
                recipCount = recipients.Count,
                recips = ToUnmanaged(recipients),
                fileCount = attachments.Count,
                files = ToUnmanaged(attachments)
            };
            // The finally block frees the unmanaged arrays even when the native call throws, for
            // example when MAPI32.DLL cannot be loaded.
            try
            {
                MAPISendMail(IntPtr.Zero, IntPtr.Zero, message, MAPI_LOGON_UI | MAPI_DIALOG, 0);
            }
            finally
            {
                FreeUnmanaged(message.recips, recipients);
                FreeUnmanaged(message.files, attachments);
            }
        }

        /// <summary>
        /// Writes the items back to back into one block, so with element size S the items sit at
        /// offsets 0, S, 2S and so on.
        /// </summary>
        private static IntPtr ToUnmanaged<T>(List<T> items)
        {
            int size = Marshal.SizeOf(typeof(T));
            IntPtr block = Marshal.AllocHGlobal(size * items.Count);
            for (int i = 0; i < items.Count; i++)
                Marshal.StructureToPtr(items[i], block + i * size, false);
            return block;
        }

        /// <summary>
        /// Each element's marshaled strings are released before the block itself. The list must
        /// hold the same items that ToUnmanaged wrote.
        /// </summary>
        private static void FreeUnmanaged<T>(IntPtr block, List<T> items)
        {
            int size = Marshal.SizeOf(typeof(T));
            for (int i = 0; i < items.Count; i++)
                Marshal.DestroyStructure(block + i * size, typeof(T));
            Marshal.FreeHGlobal(block);
        }

        [DllImport("MAPI32.DLL")]
        private static extern int MAPISendMail(IntPtr session, IntPtr hwnd, MapiMessage message, int flags, int reserved);

        /// <summary>
        /// MapiMessage is a class, so passing it by value hands the native call a pointer to the
        /// struct, as it expects.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi)]
        private class MapiMessage
        {
            public int reserved;
            public string subject;
            public string noteText;
            public string messageType;
            public string dateReceived;
            public string conversationID;
            public int flags;
            public IntPtr originator;
            public int recipCount;
            public IntPtr recips;
            public int fileCount;
            public IntPtr files;
        }

        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi)]
        private struct MapiRecipDesc
        {
            public int reserved;
            public int recipClass;
            public string name;
            public string address;
            public int entryIdSize;
            public IntPtr entryId;
        }

        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi)]
        private struct MapiFileDesc
        {
            public int reserved;
            public int flags;
            public int position;
            public string path;
            public string name;
            public IntPtr fileType;
        }
    }
}
