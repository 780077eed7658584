// MotLib.NET - the helpers that FileResGen calls: command line parsing, console output and
// embedding a file as a resource.

using System;
using System.Collections.Generic;
using System.IO;
using System.Resources;

namespace MotLib.NET {
   public class CmdArgParser {
      private readonly string[] spec;
      private readonly int minArgs;
      private readonly Dictionary<string, string> switches = new Dictionary<string, string>();

      /// <summary>
      /// spec lists the switches, comma separated; a name ending in ':' takes a value, given as
      /// /name:value. minArgs is the least number of file arguments.
      /// </summary>
      public CmdArgParser(string spec, int minArgs) {
         this.spec = spec.Split(',');
         this.minArgs = minArgs;
      }

      public List<string> Args { get; } = new List<string>();

      public string this[string name] => switches.TryGetValue(name, out string value) ? value : null;

      public string this[int index] => Args[index];

      /// <summary>
      /// Returns false, after OnUsage, on an unknown switch, a missing value or too few files.
      /// </summary>
      public bool Parse(string[] args) {
         foreach (string arg in args) {
            if (!arg.StartsWith("/")) {
               Args.Add(arg);
               continue;
            }
            string name = arg.Substring(1), value = "";
            int colon = name.IndexOf(':');
            if (colon >= 0) {
               value = name.Substring(colon + 1);
               name = name.Substring(0, colon);
            }
            if (Array.IndexOf(spec, colon >= 0 ? name + ":" : name) < 0 || (colon >= 0 && value == "")) {
               OnUsage();
               return false;
            }
            switches[name] = value;
         }
         if (Args.Count < minArgs) {
            OnUsage();
            return false;
         }
         return true;
      }

      public virtual void OnUsage() {}
   }

   public static class Mot {
      public static void WL(string text) {
         Console.WriteLine(text);
      }
   }

   public static class FileRes {
      /// <summary>
      /// Adds the file's bytes as one resource named after the file.
      /// </summary>
      public static void AddFile(ResXResourceWriter writer, string path) {
         writer.AddResource(Path.GetFileName(path), File.ReadAllBytes(path));
      }
   }
}
