/*
 * Holds one product's ID, name, price and stock counts as public string fields, marked
 * serializable.
 */
using System;

namespace Products
{
    [Serializable()]
    public class clsProduct
    {
        public string ProductID;
        public string ProductName;
        public string UnitPrice;
        public string UnitsInStock;
        public string UnitsOnOrder;
    }
}
