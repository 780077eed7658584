/*
 * Deserializes the XML file named by the first argument as a Person, with Employee and Manager
 * also accepted, then prints the fields for each type the result matches.
 */
using System;
using System.IO;
using System.Xml.Serialization;

public class deserialize {
  static void Main(string[] args) {
    if (args.Length < 1) Console.WriteLine("usage: deserialize fileName");
    else {
      // Without these extra types, the serializer cannot read XML elements for Employee or
      // Manager.
      Type[] extraTypes = { typeof(Employee), typeof(Manager) };
      XmlSerializer xmlSerializer = new XmlSerializer(typeof(Person), extraTypes);
      // FileMode.Open throws if the file does not exist.
      FileStream fs = new FileStream(args[0], FileMode.Open);
      object o = xmlSerializer.Deserialize(fs);
      fs.Close();
      // These checks are separate ifs, so an object that matches several types prints every
      // matching block, in this order.
      if (o is Person) {
        Person p = (Person)o;
        Console.WriteLine("name: {0}\nage: {1}", p.name, p.age);
      }
      if (o is Employee) {
        Employee e = (Employee)o;
        Console.WriteLine("id: {0}\nsalary: {1}", e.id, e.salary);
      }
      if (o is Manager) {
        Manager m = (Manager)o;
        Console.WriteLine("dept: {0}", m.dept);
      }
    }
  }
}
