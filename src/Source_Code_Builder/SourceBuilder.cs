namespace Source_Code_Builder {
   /// <summary>
   /// The parent of all source file builders for each source component
   /// </summary>
   internal abstract class SourceBuilder {
      protected System.IO.StreamReader s_reader = null;
      protected System.IO.StreamWriter s_writer = null;
      protected string source_path = null;
      protected string dest_path = null;
      protected string filename = null;
      protected string source_file_descr = null;
      protected string classname = null;
      protected string namespace_name = null;
      protected string xml_file = null;

      /// <summary>
      /// The public access methods that the master source file manager uses to customize the source file
      /// components.
      /// </summary>
      public string Class_Name {
         set { classname = value; }
         get { return classname; }
      }
      public string File_Name {
         set { filename = value; }
         get { return filename; }
      }
      public string Source_Description {
         set { source_file_descr = value; }
         get { return source_file_descr; }
      }
      public string Namespace_Name {
         set { namespace_name = value; }
         get { return namespace_name; }
      }
      public string XML_Author_Prologue {
         set { xml_file = value; }
         get { return xml_file; }
      }

      public abstract void Generate_Source_File (string destination_path);

      /// <summary>
      /// Generates the prologue section at the top of every source file common to every piece of source code using the
      /// data specified in the method's parameters.
      /// </summary>
      /// <param name="source_file_name"></param>
      /// <param name="source_des"></param>
      /// <param name="width"></param>
      /// <returns></returns>
      public string Generate_Header_Prologue (string source_file_name, string source_des, int width) {
         // The top and bottom rule is width slashes; at width 75 that is 75 slashes followed by a
         // space.
         string top_line = new string ('/', width) + " \r\n";
         string header_line = new string ('/', 2) + " " + "Filename:" + "\t" + source_file_name + " -- ";

         // The extra 3 lets the wrapped lines line up under the start of the description text.
         int header_seg_size = header_line.Length + 3;
         int i, mod;

         for (i = 0; i < source_des.Length; i++) {
            // The description wraps whenever the running position is a multiple of width. The
            // character at that position starts the next line.
            mod = (i + header_seg_size) % width;
            if (mod == 0)
               header_line += " // \r\n" + "//" + new string (' ', header_seg_size);
            header_line += source_des[i];
         }

         header_line += "// \r\n";

         // Parse the XML file containing the default author settings.
         AuthorPrologueParse.XmlParser data_parser = new AuthorPrologueParse.XmlParser (XML_Author_Prologue);
      
         // The settings file is parsed again for every generated source file, so changes to it
         // take effect on the next generation.
         AuthorPrologueParse.AuthorData author_credits = data_parser.read();
      
         string author_prologue = author_credits.Formatted_Author_Prologue (width);

         // The full header is the rule, the filename and description lines, the author lines, and
         // a closing rule.
         return top_line + header_line + author_prologue + "\r\n" + top_line;
      }
   }
}
