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
         // The padding grows with the text length minus 5, so the closing "//" does not line up
         // across lines; a line 20 characters long gets 15 spaces.
         string formatted_prologue = l + new string(' ', l.Length-5) + "//\r\n" + 
                                     p + new string(' ', p.Length-5) + "//\r\n" + 
                                     a + new string(' ', a.Length-5) + "//\r\n" + 
                                     e;

         return formatted_prologue;
      }
   }
}
