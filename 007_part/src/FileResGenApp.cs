// FileResGen - Embed files in an application as resources

using System;
using System.IO;
using System.Resources;
using MotLib.NET;

class FileResGenApp {
   public static void Main(string[] args) {
      MyArgParser aargs = new MyArgParser();
      // Parse returns false when the arguments are rejected, and Main then exits without writing
      // any output.
      if (!aargs.Parse(args))
         return;
      try {
         // write the resource file
         string resFile = aargs["out"]==null ? 
            Path.ChangeExtension(Path.GetFileName(aargs[0]),".resx") :
            aargs["out"];
         // Without /out, the output name is the first file's name with a .resx extension, in the
         // current directory; for example, data/logo.png gives logo.resx.
         ResXResourceWriter resourceWriter = new ResXResourceWriter(resFile);
         // Every positional argument, the first included, is added to this one writer.
         foreach (string path in aargs.Args)
            FileRes.AddFile(resourceWriter, path);
         resourceWriter.Close();
      } catch (FileNotFoundException ex) {
         Console.Error.WriteLine("Can't find file {0}",ex.FileName);
      }
   }
   private class MyArgParser : CmdArgParser {
      public MyArgParser() : base("v,out:", 1) {}

      public override void OnUsage() {
         Mot.WL(@"
FileResGen - Embed files as resources. 2002 Jane Sample for Sample Magazine.
FileResGen   [/v /out:filename] file0 [file1 [ .. filen]]
Options:     /out:<file>  output file name, (default=file0.resx).");
      }
   }
}
