using System.Xml;

namespace AuthorPrologueParse {
   /// <summary>
   /// XmlParser is used to read and write the author prologue that is to appear in the header
   /// of all CS source files created by this program. Data is stored in the following XML schema:
   /// 
   ///        <AuthorSettings>
   ///           <name/><phone/><email/><info/><plat/><lang/>
   ///        </AuthorSettings>
   /// 
   /// </summary>
   public class XmlParser {
      private string fname;
      private XmlTextWriter xml_writer;

      public XmlParser(string filename) {
         fname = filename;
      }

      /// <summary>
      /// Writes the author prologue to disk in the XML format specified above.
      /// </summary>
      /// <param name="author_data"></param>
      public void write(AuthorData author_data) {
         // A null encoding makes the writer use UTF-8, and any existing file is overwritten.
         xml_writer = new XmlTextWriter (fname, null);
         xml_writer.Formatting=System.Xml.Formatting.None;

         xml_writer.WriteStartDocument();
         xml_writer.WriteStartElement("AuthorSettings");

         // A null value writes an empty element, so reading the file back gives an empty string,
         // not null.
         xml_writer.WriteElementString ("name", author_data.Name);
         xml_writer.WriteElementString ("phone", author_data.Phone);
         xml_writer.WriteElementString ("email", author_data.Email);
         xml_writer.WriteElementString ("info", author_data.Info);
         xml_writer.WriteElementString ("plat", author_data.Plat);
         xml_writer.WriteElementString ("lang", author_data.Language);

         // WriteEndDocument also closes the open AuthorSettings element.
         xml_writer.WriteEndDocument();
         xml_writer.Flush();
         xml_writer.Close();
      }

      /// <summary>
      /// Reads a file (in the above XML format) and returns an AuthorData data structure with the
      /// author's information.
      /// </summary>
      /// <returns></returns>
      public AuthorData read () {
         XmlTextReader reader = new XmlTextReader(fname);
         // With a null resolver, external DTDs and entities are not fetched while the settings are
         // read.
         reader.XmlResolver = null;
         AuthorData author_data = new AuthorData();

         // Elements are matched by name at any depth, and when an element appears twice the last
         // value wins. The reader is closed even when a malformed file stops the reading.
         try {
            while (reader.Read ()) {
               if (reader.NodeType == XmlNodeType.Element) {
                  switch (reader.Name) {
                        case "name":
                           // ReadString returns the text of the element and moves the reader past it.
                           author_data.Name = reader.ReadString ();
                           break;
                        case "phone":
                           author_data.Phone = reader.ReadString ();
                           break;
                        case "email":
                           author_data.Email = reader.ReadString ();
                           break;
                        case "info":
                           author_data.Info = reader.ReadString ();
                           break;
                        case "plat":
                           author_data.Plat = reader.ReadString ();
                           break;
                        case "lang":
                           author_data.Language = reader.ReadString ();
                           break;
                  }
               }
            }
         } finally {
            reader.Close();
         }
         // Fields whose elements are absent stay null and show up as empty text in the prologue.
         return author_data;
      }
   }
}
