/*
 * Locates a template folder by walking up from the current working directory, one parent per try,
 * and returns its relative path, or "not_found" when all level tries miss.
 */
using System.IO;

namespace PathFinder
{
	/// <summary>
	/// Finds the path to source code templates
	/// </summary>
	public class pathfinder
	{
		public pathfinder()
		{}

		public static string Find_Path(int level, int i)
		{
			bool found           = false;
			int  x               = 0;
			string folder_name   = "";
			string rel_path      = @".\";

			// Code 0 picks xml_prologue, 1 picks source_code_templates, and any other value picks
			// project_templates.
			if (i == 0)
				folder_name = "xml_prologue\\";
			else if (i == 1)
				folder_name = "source_code_templates\\";
			else
				folder_name = "project_templates\\";

			for(; found == false && x < level; x ++)
			{
				if (Directory.Exists(rel_path + folder_name))
					found = true;
				else
					rel_path = @"..\" + rel_path;
			}

			if (found == true)
				return rel_path + folder_name;
			else
				return "not_found";

		}

	}

		
}
