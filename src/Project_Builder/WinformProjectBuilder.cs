using System;

namespace Project_Builder {
   /// <summary>
   /// WinformProjectBuilder is a subcomponent of a ProjectBuilder; it configures the csproj file
   /// necessary for the .NET compiler to produce a .exe.  When the .exe is run, it produces a GUI application window.
   /// </summary>
   internal class WinformProjectBuilder : ProjectBuilder {
      private System.Collections.ArrayList lib_list;

      public WinformProjectBuilder(string s_path, System.Collections.ArrayList list) 
      {
         source_path = s_path;
         lib_list = list;
      }

      /// <summary>
      /// Generates a project file with the specified information using the winform source template file.  The method
      /// overwrites the template data with data specified by the master project generation manager
      /// </summary>
      /// <param name="destination_path"></param>
      public override void Generate_Project_File (string destination_path) {
         s_reader = new System.IO.StreamReader (source_path + "winform_project_template.csproj");
         string template = s_reader.ReadToEnd ();
         s_reader.Close ();

         string includes = "";
         // With an empty list the placeholder is replaced by an empty string, so the template
         // still loses its marker.
         if (lib_list.Count > 0) 
         {
            // Each entry becomes a File element whose RelPath is the entry plus ".cs"; entries
            // must therefore be bare names without an extension.
            foreach (string lib in lib_list)
               includes += "<File \n\t\t\t " +
                           " RelPath = \"" + lib + ".cs\"\n\t\t\t " +
                           "SubType = \"Code\" \n\t\t\t " +
                           "BuildAction = \"Compile\" \n\t\t\t/>\n\t\t\t";
         }

         template = template.Replace ("[[insert_libs_here]]", includes);
         // Here the file name placeholder takes Assembly_Name, while the output file below is
         // named from File_Name.
         template = template.Replace ("[[file_name]]", Assembly_Name);
         template = template.Replace ("[[root_name_space]]", Root_Name_Space);

         System.IO.File.Copy (source_path + "AssemblyInfo.cs", destination_path + "AssemblyInfo.cs", true);
         System.IO.File.Copy (source_path + "App.ico", destination_path + "App.ico", true);
         // The form's resource file takes the project file name, so it keeps that name even when
         // the resx template name differs.
         System.IO.File.Copy (source_path + "winform_template.resx", destination_path + File_Name + ".resx", true);

         s_writer = new System.IO.StreamWriter (destination_path + File_Name + ".csproj", false);
         try {
            s_writer.Write (template);
         } finally {
            s_writer.Close ();
         }
      }
   }
}
