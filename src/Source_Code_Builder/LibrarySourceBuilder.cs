using System;

namespace Source_Code_Builder {
   /// <summary>
   /// LibrarySourceBuilder is a subcomponent of a the SourceBuilder; it configures overwrites the contents of 
   /// the template source files.
   /// </summary>
   internal class LibrarySourceBuilder : SourceBuilder {
      public LibrarySourceBuilder(string s_path) {
         source_path = s_path;
      }
      /// <summary>
      /// The source file generation method - overwrites the template data with data specified by the
      /// master source file manager.
      /// </summary>
      /// <param name="destination_path"></param>
      public override void Generate_Source_File (string destination_path) {
         // Width 75 matches the other source builders, so all generated headers have the same
         // width.
         string prologue_header = Generate_Header_Prologue (File_Name, Source_Description, 75);

         // source_path names the template file directly.
         s_reader = new System.IO.StreamReader (source_path);
         string template = s_reader.ReadToEnd ();
         s_reader.Close ();
         
         template = template.Replace ("[[library_file]]", File_Name);
         template = template.Replace ("[[library_class]]", Class_Name);
         template = template.Replace ("[[name_space]]", Namespace_Name);

         // An existing destination file is overwritten, not appended to.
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
