/*
 * Defines an abstract project builder whose string properties callers fill in before calling
 * Generate_Project_File, plus a console variant that turns a .csproj template into a project file.
 * The console builder reads the template from the folder given at construction, replaces the
 * bracketed tokens with those properties, copies two support files beside it and writes the result
 * as File_Name plus ".csproj" in the destination folder.
 */
using System;
using System.IO;

namespace Project_Builder
{
	/// <summary>
	/// All project builders must inherit from this class.
	/// </summary>
	abstract internal class ProjectBuilder
	{
		protected StreamReader s_reader  = null;
		protected StreamWriter s_writer  = null;
		protected string source_path     = null;
		protected string dest_path       = null;
		protected string filename        = null;
		protected string assembly_name   = null;
		protected string root_name_space = null;
		protected string directive       = null;

		protected ProjectBuilder()
		{
		}
		
		public string Directive
		{
			get
			{
				return directive;
			}

			set
			{
				directive = value;
			}
		}

		public string Assembly_Name
		{
			get
			{
				return assembly_name;
			}

			set
			{
				assembly_name = value;
			}

		}

		public string Root_Name_Space
		{
			get
			{
				return root_name_space;
			}

			set
			{
				root_name_space = value;
			}

		}

		public string File_Name
		{
			get
			{
				return filename;
			}

			set
			{
				filename = value;
			}

		}

		public abstract void Generate_Project_File(string destination_path);
	}

	
	internal class ConsoleProjectBuilder : ProjectBuilder
	{
	
		public ConsoleProjectBuilder(string s_path)
		{
			source_path = s_path;
		}

		public override void Generate_Project_File(string destination_path)
		{
			string my_source;

			// source_path is joined directly to the file name, so it must end with a separator, as
			// the folders returned by Find_Path do.
			s_reader = new StreamReader(source_path + "console_project_template.csproj");
			my_source = s_reader.ReadToEnd();
			s_reader.Close();

			my_source = my_source.Replace("[[file_name]]", Assembly_Name);
			my_source = my_source.Replace("[[root_name_space]]", Root_Name_Space);
			my_source = my_source.Replace("[[file_name]]", File_Name);
			my_source = my_source.Replace("[[test_stub]]", Directive);

			// The true flag overwrites earlier copies, so regenerating into the same folder
			// succeeds.
			File.Copy(source_path + "AssemblyInfo.cs", destination_path + "AssemblyInfo.cs", true);
			File.Copy(source_path + "App.ico", destination_path + "App.ico", true);

			s_writer = new StreamWriter(destination_path + File_Name + ".csproj");
			try
			{
				// Closing in finally releases the output file even if the write throws.
				s_writer.Write(my_source);
			}
			finally
			{
				s_writer.Close();
			}
		}
	}
}
