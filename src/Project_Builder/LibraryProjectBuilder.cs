using System;

namespace Project_Builder {
   /// <summary>
   /// LibraryProjectBuilder is a sub-component that configures csproj files necessary for the .NET 
   /// compiler to produce a .dll assembly
   /// </summary>
   internal class LibraryProjectBuilder : ProjectBuilder {
      public LibraryProjectBuilder (string s_path) {
         source_path = s_path;
      }
      /// <summary>
      /// Generates a project file using the library project template file. It copies these template files
      /// to a location on the hard disk and appends/overwrites their contents with data specified by the
      /// master project generation manager.
      /// </summary>
      /// <param name="destination_path"></param>
      public override void Generate_Project_File (string destination_path) {
         // The template file name is appended directly to source_path, so source_path must already
         // end with a directory separator; the same holds for destination_path below.
         s_reader = new System.IO.StreamReader (source_path + "library_project_template.csproj");
         string template = s_reader.ReadToEnd ();
         s_reader.Close ();

         template = template.Replace ("[[assembly_name]]", Assembly_Name);
         template = template.Replace ("[[root_name_space]]", Root_Name_Space);
         template = template.Replace ("[[file_name]]", File_Name);

         // Overwrite is true, so an existing AssemblyInfo.cs in the destination is replaced
         // without warning.
         System.IO.File.Copy (source_path + "AssemblyInfo.cs", destination_path + "AssemblyInfo.cs", true);

         // Append is false, so any existing project file with this name is truncated and
         // rewritten.
         s_writer = new System.IO.StreamWriter (destination_path + File_Name + ".csproj", false);
         try {
            s_writer.Write (template);
         } finally {
            s_writer.Close ();
         }
      }

   }
}
