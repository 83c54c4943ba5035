using System;

namespace Source_Code_Builder {
   /// <summary>
   /// WinformSourceBuilder is a subcomponent of the base class SourceBuilder; it is used to generate
   /// configuration files necessary to when the main entry point of the application is a GUI
   /// </summary>
   internal class WinformSourceBuilder : SourceBuilder {
      private System.Collections.ArrayList library_list;
      private System.Collections.ArrayList namespace_list;

      public WinformSourceBuilder(string s_path, System.Collections.ArrayList libs, System.Collections.ArrayList n_list) 
      {
         source_path = s_path;
         library_list = libs;
         namespace_list = n_list;
      }

      /// <summary>
      /// Creates the string in memory that must be embedded in the winform's cs template file.
      /// The string is comprised of using statements for the winform and all of its libraries/interface providers.
      /// </summary>
      /// <returns></returns>
      private string Generate_Namespaces () {
         string namespace_decls = "";

         // Each using line ends with a newline and then a space, so the lines that follow are
         // indented by one space.
         foreach (string n_space in namespace_list)
            namespace_decls += "using " + n_space + ";\n ";

         return namespace_decls;
      }
      
      /// <summary>
      /// Generates the variable declarations for each library that a winform application may include.
      /// The template file inserts these declarations into its file.
      /// </summary>
      /// <returns></returns>
      private string Generate_Lib_Defs () {
         string lib_defs = "";
         // count is never incremented, so every field name ends in "1"; for libraries A and B the
         // fields are A1 and B1.
         int count = 1;

         foreach (string lib in library_list) {
            // The library name is used both as the type and as the stem of the field name.
            lib_defs += "private " + lib + " " + lib + count + ";\n\t";
         }
            
         return lib_defs;
      }

      /// <summary>
      /// Generates the instantiation statements for each library library that a winform application may include.
      /// The template file inserts these statements into its file.
      /// </summary>
      /// <returns></returns>
      private string Generate_Lib_Calls () {
         string lib_client_calls = "";
         int count = 1;

         // This must produce the same names as Generate_Lib_Defs, so any change to the naming must
         // be made in both methods.
         foreach (string lib in library_list)
            lib_client_calls += lib + count + " = new " + lib + "();\n\t\t";

         return lib_client_calls;
      }
      /// <summary>
      /// Generates a winform file using the winform cs template file.  The method overwrites the template data
      /// with data specified by the master source file manager.
      /// </summary>
      /// <param name="destination_path"></param>
      public override void Generate_Source_File (string destination_path) {
         string prologue_header = Generate_Header_Prologue (File_Name, Source_Description, 75);

         s_reader = new System.IO.StreamReader (source_path);
         string template = s_reader.ReadToEnd ();
         s_reader.Close ();

         template = template.Replace ("[[winform_name]]", File_Name);
         template = template.Replace ("[[winform_class]]", Class_Name);
         template = template.Replace ("[[name_space]]", Namespace_Name);
         // These inserts come from the lists given at construction. Empty lists give empty
         // strings, and the placeholders are then removed.
         template = template.Replace ("[[insert_lib_defs_here]]", Generate_Lib_Defs ());
         template = template.Replace ("[[instantiate_libraries_here]]", Generate_Lib_Calls ());
         template = template.Replace ("[[insert_namespaces_here]]", Generate_Namespaces ());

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
