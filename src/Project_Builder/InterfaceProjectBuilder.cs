using System;

namespace Project_Builder {
   /// <summary>
   /// InterfaceProjectBuilder is a subcomponent used to generate a csproj file necessary to compile
   /// a project into a .dll assembly file (used to create the interface library).
   /// </summary>
   internal class InterfaceProjectBuilder : ProjectBuilder {
      public InterfaceProjectBuilder (string s_path) {
         source_path = s_path;
      }
      /// <summary>
      /// Generates the project file using an XML template then overwrite the template file with data
      /// specified by the master project manager.
      /// </summary>
      /// <param name="destination_path"></param>
      public override void Generate_Project_File (string destination_path) {
         // source_path is joined to the file name by plain concatenation and must end with a
         // separator.
         s_reader = new System.IO.StreamReader (source_path + "interface_project_template.csproj");

         string template = s_reader.ReadToEnd ();
         s_reader.Close ();

         template = template.Replace ("[[assembly_name]]", Assembly_Name);
         template = template.Replace ("[[root_name_space]]", Root_Name_Space);
         template = template.Replace ("[[file_name]]", File_Name);

         // Any AssemblyInfo.cs already in the destination folder is overwritten.
         System.IO.File.Copy (source_path + "AssemblyInfo.cs", destination_path + "AssemblyInfo.cs", true);

         // The output name comes from File_Name, not Assembly_Name, and an existing file is
         // replaced.
         s_writer = new System.IO.StreamWriter (destination_path + File_Name + ".csproj", false);
         try {
            s_writer.Write (template);
         } finally {
            s_writer.Close ();
         }
      }
   }
}
