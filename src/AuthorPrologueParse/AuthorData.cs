using System;

namespace AuthorPrologueParse {
   /// <summary>
   /// AuthorData is a structure used to access, generate and set the contents of the author
   /// prologue placed in the heading of all source files.
   /// </summary>
   public class AuthorData {
      private string name, phone, info, plat, lang, email;

      public AuthorData() {
         name = null;
         phone = null;
         info = null;
         plat = null;
         lang = null;
         email = null;
      }

      // The public access methods.
      public string Name {
         set { name = value; }
         get { return name; }
      }
      public string Phone {
         set { phone = value; }
         get { return phone; }
      }
      public string Info {
         set { info = value; }
         get { return info; }
      }
      public string Plat {
         set { plat = value; }
         get { return plat; }
      }
      public string Email {
         set {	email = value;	}
         get {	return email; }
      }
      public string Language {
         set { lang = value; }
         get { return lang; }
      }

      /// <summary>
      /// Returns the String containing the author's information formatted as it must
      /// appear in the heading of the Source files.
      /// </summary>
      /// <param name="width"></param>
      /// <returns></returns>
      public string Formatted_Author_Prologue (int width) {
         // Each prologue line starts with "// ", the same start as the header lines.
         string l = new string ('/', 2) + " ";
         string p = new string ('/', 2) + " ";
         string a = new string ('/', 2) + " ";
         string e = new string ('/', 2) + " ";

         l += "Language:" + "\t" + Language;
         p += "Platform:" + "\t" + Plat;
         a += "Author  :" + "\t" + Name   + ", " + Info;
         // The tab and spaces put phone and email under the author value on the line above.
         e += "\t        "  + Phone + ", " + Email;
         // Each line is padded so that its closing "//" ends at column width; a longer line keeps
         // its text and the "//" follows it.
         string formatted_prologue = l.PadRight(width-2) + "//\r\n" + 
                                     p.PadRight(width-2) + "//\r\n" + 
                                     a.PadRight(width-2) + "//\r\n" + 
                                     e;

         return formatted_prologue;
      }
   }
}
