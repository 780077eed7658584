/// <summary>
/// Maps a person, employee and manager class hierarchy onto XML for XmlSerializer, with the types
/// in one namespace and their field elements unqualified. The XmlInclude attributes let a
/// serializer built for Person accept Employee or Manager instances, which are marked with
/// xsi:type.
/// </summary>
[System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:example-org:person")]
[System.Xml.Serialization.XmlRootAttribute(Namespace="urn:example-org:person", IsNullable=false)]
[System.Xml.Serialization.XmlIncludeAttribute(typeof(Manager))]
[System.Xml.Serialization.XmlIncludeAttribute(typeof(Employee))]
public class Person {
    
    /// <summary>
    /// Unqualified form writes these child elements with no namespace, though their enclosing type
    /// is namespaced.
    /// </summary>
    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string name;
    
    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public double age;
}

[System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:example-org:person")]
[System.Xml.Serialization.XmlIncludeAttribute(typeof(Manager))]
public class Employee : Person {
    
    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string id;
    
    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public double salary;
}

[System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:example-org:person")]
public class Manager : Employee {
    
    /// <summary>
    /// XmlSerializer writes inherited fields first, so dept follows name, age, id and salary.
    /// </summary>
    [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
    public string dept;
}
