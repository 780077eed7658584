/*
 * Holds the same five product values as clsProduct in p-prefixed fields, filled by one
 * constructor; being internal, it is visible only within its own assembly.
 */
using System;

namespace Products
{
    [Serializable()]
    internal class clsProductNoWork
    {
        public string pProductID;
        public string pProductName;
        public string pUnitPrice;
        public string pUnitsInStock;
        public string pUnitsOnOrder;
        /// <summary>
        /// Stores each argument unchecked, so prices and counts stay strings.
        /// </summary>
        public clsProductNoWork(string ProductID, string ProductName, string UnitPrice, string UnitsInStock, string UnitsOnOrder)
        {
            pProductID = ProductID;
            pProductName = ProductName;
            pUnitPrice = UnitPrice;
            pUnitsInStock = UnitsInStock;
            pUnitsOnOrder = UnitsOnOrder;
        }
    }

}
