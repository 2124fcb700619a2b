/*
 * Keeps an XML event log, PritaFen_Log.xml under MainWindow.fileSaveLocation, whose EventLog root
 * holds one Event per entry. AddToXML formats byte arrays as bracketed lists, while
 * AddToXMLIfException takes strings. Both append through AppendDataToXMLFile when the file exists,
 * and otherwise create it through CreateXML with the connected controller's model number.
 * UpdateLogFile drops events older than 30 days, creates an empty log when none exists and
 * replaces a malformed one. Each append loads and rewrites the whole file, and errors are printed
 * to the console rather than thrown.
 */
using System;
using System.IO;
using System.Xml;

namespace PritaFen.Classes
{
    public class LogFile
    {
        /// <summary>
        /// Static initializer: the path is built once, when the class is first used, so a later
        /// change to fileSaveLocation does not move the log.
        /// </summary>
        static string filePath = MainWindow.fileSaveLocation + "\\PritaFen_Log.xml";
        /// <summary>
        /// Writes only when no log exists, creating the root and a first Event, and leaves an
        /// existing file untouched. Its elements are named Payload and TimeStamp, while the
        /// appenders use PayLoad and Timestamp. TimeStamp here holds DateTime.Now, not the
        /// timestamp argument.
        /// </summary>
        private void CreateXML(string model, string eventType, string commandSent, string payLoad, string timestamp)
        {
            try
            {
                XmlWriterSettings settings = new XmlWriterSettings();
                settings.OmitXmlDeclaration = true;
                settings.Indent = true;

                if (!File.Exists(filePath))
                {
                    using (XmlWriter writer = XmlWriter.Create(filePath, settings))
                    {
                        writer.WriteStartElement("EventLog");
                        writer.WriteStartElement("Event");
                        writer.WriteElementString("Model", model);
                        writer.WriteElementString("EventType", eventType);
                        writer.WriteElementString("CommandSent", commandSent);
                        writer.WriteElementString("Payload", payLoad);
                        writer.WriteElementString("TimeStamp", DateTime.Now.ToString());
                        writer.WriteEndElement();
                        writer.WriteEndElement();
                    }
                }
            }
            catch(Exception e)
            {
                Console.WriteLine(e.Message);
            }            
        }


        public void AddToXML(string model, string eventType, byte[] commandSent, byte[] payLoad, string timestamp)
        {
            try
            {
                // ArrayToString turns {1, 2, 3} into [1, 2, 3]; a null array throws inside it and
                // comes back as an empty string from its catch.
                string formattedCommandSent = ArrayToString(commandSent);
                string formattedPayLoad = ArrayToString(payLoad);

                if (File.Exists(filePath))
                {

                    AppendDataToXMLFile(model, eventType, formattedCommandSent, formattedPayLoad, timestamp);

                }
                else
                {
                    // On first creation the model argument is replaced with MyZoneController's
                    // Whois model number. If that lookup throws, the event only reaches the
                    // console.
                    model = MainWindow.MyZoneController.Whois.m_ModelNumber;
                    Directory.CreateDirectory(MainWindow.fileSaveLocation);
                    CreateXML(model, eventType, formattedCommandSent, formattedPayLoad, timestamp);
                }
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }
        }


        /// <summary>
        /// Same flow as AddToXML, but the command and payload arrive already formatted as strings.
        /// </summary>
        public void AddToXMLIfException(string model, string eventType, string commandSent, string payLoad, string timestamp)
        {
            try
            {
                if (File.Exists(filePath))
                {
                    AppendDataToXMLFile(model, eventType, commandSent, payLoad, timestamp);

                }
                else
                {
                    model = MainWindow.MyZoneController.Whois.m_ModelNumber;
                    Directory.CreateDirectory(MainWindow.fileSaveLocation);
                    CreateXML(model, eventType, commandSent, payLoad, timestamp);
                }
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }
        }


        private string ArrayToString(byte[] array)
        {
            try
            {
                // An empty array never enters the loop, so it comes back as the lone opening
                // bracket.
                string formattedArray = "[";
                 for (int i = 0; i < array.Length; i++)
                 {
                     if (i == array.Length - 1)
                     {
                         formattedArray += (array[i].ToString() + "]");
                     }
                     else
                     {
                         formattedArray += (array[i].ToString() + ", ");
                     }
                 }
                 return formattedArray;
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
                return "";
            }

        }


        /// <summary>
        /// Loads the whole document, appends the new Event as the last child of the root and saves
        /// it back. A file without a root element or with invalid XML throws, the message is
        /// printed and the event is lost.
        /// </summary>
        private void AppendDataToXMLFile(string model, string eventType, string commandSent, string payLoad, string timestamp)
        {
            try
            {
                if (File.Exists(filePath))
                {
                    XmlDocument doc = new XmlDocument();
                    doc.Load(filePath);

                    XmlNode Event = doc.CreateElement("Event");

                    XmlNode Model = doc.CreateElement("Model");
                    Model.InnerText = model;
                    Event.AppendChild(Model);

                    XmlNode EventType = doc.CreateElement("EventType");
                    EventType.InnerText = eventType;
                    Event.AppendChild(EventType);

                    XmlNode CommandSent = doc.CreateElement("CommandSent");
                    CommandSent.InnerText = commandSent;
                    Event.AppendChild(CommandSent);

                    XmlNode PayLoad = doc.CreateElement("PayLoad");
                    PayLoad.InnerText = payLoad;
                    Event.AppendChild(PayLoad);

                    XmlNode Timestamp = doc.CreateElement("Timestamp");
                    Timestamp.InnerText = timestamp;
                    Event.AppendChild(Timestamp);

                    doc.DocumentElement.AppendChild(Event);
                    doc.Save(filePath);
                }
                else
                {
                    // Reached only if the file is missing at this check; it falls back to
                    // CreateXML with the controller's model number.
                    model = MainWindow.MyZoneController.Whois.m_ModelNumber;
                    CreateXML(model, eventType, commandSent, payLoad, timestamp);
                }
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }

        }

       /// <summary>
       /// Prunes events by the text of each Event's last child, which is the timestamp in both
       /// writers' layouts. The cutoff is midnight 30 days before today, so an event 31 days old is
       /// removed and one 29 days old is kept.
       /// </summary>
       public static void UpdateLogFile()
        {

            XmlDocument doc = new XmlDocument();
            try
            {
                XmlElement documentElement;
                DateTime tDateTime;
                if (File.Exists(filePath))
                {                    
                    doc.Load(filePath);                    
                    documentElement = doc.DocumentElement;
                    System.Xml.XmlNodeList nodes = documentElement.SelectNodes("Event");
                    tDateTime = DateTime.Today.AddDays(-30);
                    foreach (XmlNode node in nodes)
                    {
                        // A timestamp Convert.ToDateTime cannot parse throws FormatException. The
                        // general catch handles it, so nothing is pruned or saved on that run.
                        if (Convert.ToDateTime(node.LastChild.InnerText.ToString()) < tDateTime)
                        {
                            documentElement.RemoveChild(node);
                        }
                    }
                }
                else
                {
                    // Create the XmlDeclaration.
                    doc.CreateXmlDeclaration("1.0", "UTF-8", null);
                    // Create the root element and add it to the document.
                    XmlNode rootNode = doc.CreateElement("EventLog");
                    doc.AppendChild(rootNode);
                }
                   
                
                // Saves even when nothing was removed; when the file was missing, this writes a
                // log with only the EventLog root.
                doc.Save(filePath);
            }
            catch(XmlException e)
            {
                // A log that fails to load as XML is deleted and recreated with one event
                // recording the error. CreateXML writes it because the file no longer exists.
                File.Delete(filePath);
                MainWindow.logFile.CreateXML(MainWindow.modelNum, "LogFile Error", "UpdateLogFile - LogFile", e.Message, DateTime.Now.ToString());
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }
            
        }


        /// <summary>
        /// Static variant of AppendDataToXMLFile that writes only when the log already exists;
        /// otherwise the event is dropped without creating a file.
        /// </summary>
        public static void AppendDataToXMLFile2(string model, string eventType, string commandSent, string payLoad, string timestamp)
        {
            try
            {
                WhoIs temp = new WhoIs();
                if (File.Exists(filePath))
                {

                    XmlDocument doc = new XmlDocument();
                    doc.Load(filePath);

                    XmlNode Event = doc.CreateElement("Event");

                    XmlNode Model = doc.CreateElement("Model");
                    Model.InnerText = model;
                    Event.AppendChild(Model);

                    XmlNode EventType = doc.CreateElement("EventType");
                    EventType.InnerText = eventType;
                    Event.AppendChild(EventType);

                    XmlNode CommandSent = doc.CreateElement("CommandSent");
                    CommandSent.InnerText = commandSent;
                    Event.AppendChild(CommandSent);

                    XmlNode PayLoad = doc.CreateElement("PayLoad");
                    PayLoad.InnerText = payLoad;
                    Event.AppendChild(PayLoad);

                    XmlNode Timestamp = doc.CreateElement("Timestamp");
                    Timestamp.InnerText = timestamp;
                    Event.AppendChild(Timestamp);

                    doc.DocumentElement.AppendChild(Event);

                    doc.Save(filePath);
                }
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }
            
        }
    }
}
