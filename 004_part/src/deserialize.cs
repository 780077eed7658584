  using System;
  using System.Xml.Serialization;
  using System.Xml;


  public class deserialize
  {
    static void Main(string[] args)
    {
      if (args.Length < 1) {
        Console.WriteLine("usage: deserialize-validate fileName");
        return;
      }
      try {

        #region snippet
        XmlSerializer ser =
          new XmlSerializer(typeof(Person));
        // An XmlTextReader reads the XML document named on the command line.
        XmlReader reader =  new XmlTextReader(args[0]);
        XmlValidatingReader vreader = new XmlValidatingReader(reader);
        // Elements in this namespace are checked against person.xsd, read relative to the working
        // directory.
        vreader.Schemas.Add("urn:example-org:person", "person.xsd");

        // Declare an object variable of the type to be deserialized.
        Person p;
        /* Use the Deserialize method to restore the object's state with
           data from the XML document. */
        p = (Person)ser.Deserialize(vreader);
        // This line is skipped when deserialization throws, leaving the file open.
        vreader.Close();
        /* Print the person's name and age. */
        Console.WriteLine("name: {0}, age: {1}", p.name, p.age);
        #endregion snippet
      } catch (Exception e) {
        Console.WriteLine("###error: {0}", e.Message);
        // Deserialize errors usually wrap the real cause, such as a schema violation, as an inner
        // exception, so the whole chain is printed outermost first.
        while (e.InnerException != null) {
          e = e.InnerException;
          Console.WriteLine("###error: {0}", e.Message);
        }
      }
    }
  }
