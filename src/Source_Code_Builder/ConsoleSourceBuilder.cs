using System;

namespace Source_Code_Builder {
   /// <summary>
   /// ConsoleSourceBuilder is a subcomponent of a the SourceBuilder; it configures overwrites the contents of 
   /// the template source files.  It only changes the attributes of 
   /// the auxillary library, Console.cs.
   /// </summary>
   internal class ConsoleSourceBuilder : SourceBuilder {
      public ConsoleSourceBuilder(string s_path) {
         source_path = s_path;
      }
      
      /// <summary>
      /// The source file generation method - overwrites the template data with data specified by the
      /// master source file manager.
      /// </summary>
      /// <param name="destination_path"></param>
      public override void Generate_Source_File (string destination_path) {
         // The header is built first, so a bad settings file fails before any template file is
         // opened.
         string prologue_header = Generate_Header_Prologue (File_Name, Source_Description, 75);

         // source_path is the full path of the template file itself, unlike the project builders,
         // which are given a folder.
         s_reader = new System.IO.StreamReader (source_path);
         string template = s_reader.ReadToEnd ();
         s_reader.Close ();

         template = template.Replace ("[[console_file]]", File_Name);
         template = template.Replace ("[[console_class]]", Class_Name);
         template = template.Replace ("[[name_space]]", Namespace_Name);

         // The destination file is truncated, and the header goes ahead of the filled template.
         s_writer = new System.IO.StreamWriter (destination_path, false);
         prologue_header += template;

         try {
            s_writer.Write (prologue_header);
         } finally {
            s_writer.Close ();
         }
      }
   }
}
