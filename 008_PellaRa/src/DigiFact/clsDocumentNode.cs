/*
 * Plain data classes that describe a document as nested objects: a buyer with address and contact,
 * items with codes, taxes and totals, document-level totals with discount and charge lists, and
 * extra information entries. Every constructor is empty, so each string, list and nested object
 * stays null until a caller assigns it. The only logic is the cInfo.ctr factory. Name/value pairs
 * in cInfo are reused by the buyer, item and additional-info lists.
 */
using System.Collections.Generic;

namespace PellaRa.DigiFact
{
    /// <summary>
    /// Contiene los datos de la dirección
    /// </summary>
    public class cAddressInfo
    {
        /// <summary>
        /// Empty constructor; all five address strings start null.
        /// </summary>
        public cAddressInfo()
        {
            
        }

        /// <summary>
        /// Dirección
        /// </summary>
        public string Address { get; set; }

        /// <summary>
        /// Ciudad
        /// </summary>
        public string City { get; set; }

        /// <summary>
        /// Distrito
        /// </summary>
        public string District { get; set; }

        /// <summary>
        /// Provincia
        /// </summary>
        public string State { get; set; }

        /// <summary>
        /// País
        /// </summary>
        public string Country { get; set; }
    }
    /// <summary>
    /// Contiene los datos del cliente
    /// </summary>
    public class cBuyer
    {
        public cBuyer()
        {
            

        }

        public string TaxID { get; set; }
        public string TaxIDType { get; set; }
        /// <summary>
        /// Extra tax-ID details as cInfo pairs; null after construction.
        /// </summary>
        public List<cInfo> TaxIDAdditionalInfo { get; set; }

        public string Name { get; set; }
        public cContact Contact { get; set; }
        /// <summary>
        /// Declared as AdditionlInfo, and code that reads or sets it must use this exact name.
        /// </summary>
        public List<cInfo> AdditionlInfo { get; set; }

        public cAddressInfo AddressInfo { get; set; }
    }

    /// <summary>
    /// Contiene los datos del detalle del documento
    /// </summary>
    public class cItem
    {
        public cItem()
        {
         
        }

        /// <summary>
        /// Item codes as cInfo name/value pairs; null until assigned.
        /// </summary>
        public List<cInfo> Codes { get; set; }

        public string Description { get; set; }
        public decimal Qty { get; set; }
        public string UnitOfMeasure { get; set; }
        public decimal Price { get; set; }
        public cTaxes Taxes { get; set; }
        /// <summary>
        /// Typed object, so any value can be stored here and no shape is enforced.
        /// </summary>
        public object Charges { get; set; }
        /// <summary>
        /// Per-item totals, separate from the document-level cTotals.
        /// </summary>
        public cTotalsItems Totals { get; set; }
        



    }

    public class cTaxes
    {
        public cTaxes()
        {
         
        }

       

        /// <summary>
        /// The wrapper exists only to hold this list, which itself stays null after construction.
        /// </summary>
        public List<cTax> Tax { get; set; }
    }

    public class cTax
    {
        public cTax()
        {
           

        }

        public string Code { get; set; }
        public string Description { get; set; }
        public decimal Amount { get; set; }
    }

    public class cTotalsItems
    {
        public cTotalsItems()
        {
         
        }



        public decimal TotalBTaxes { get; set; }
        public decimal TotalWTaxes { get; set; }
        public decimal SpecificTotal { get; set; }
        public decimal TotalItem { get; set; }
    }

    public class cTotals
    {
        public cTotals()
        {

        }

        /// <summary>
        /// Declared as an int, while all amounts in these classes are decimal.
        /// </summary>
        public int QtyItems { get; set; }
        public cTotalDiscounts TotalDiscounts { get; set; }
        public cTotalCharges TotalCharges { get; set; }
        public cGrandTotal GrandTotal { get; set; }

    }

    public class cTotalDiscounts
    {
        public cTotalDiscounts()
        {
           

        }
        /// <summary>
        /// Discounts reuse cPayment entries, the same type as the charge list.
        /// </summary>
        public List<cPayment> Discount { get; set; }
    }

    public class cTotalCharges
    {
        public cTotalCharges()
        {
      
    }
        /// <summary>
        /// Charges also use cPayment, so each entry has a Type, Description and Amount.
        /// </summary>
        public List<cPayment> TotalCharge { get; set; }
    }

    public class cGrandTotal
    {
        public cGrandTotal()
        {
            
        }

        public decimal TotalBTaxes { get; set; }
        public decimal TotalWTaxes { get; set; }
        public decimal TotalBDiscounts { get; set; }
        public decimal TotalWDiscounts { get; set; }
        /// <summary>
        /// Amounts are decimal, which keeps base-10 money values exact instead of rounding them the
        /// way double would.
        /// </summary>
        public decimal InvoiceTotal { get; set; }


    }

    public class cPayment
    {
        public cPayment()
        {
            

        }

        public string Type { get; set; }
        public string Description { get; set; }
        public decimal Amount { get; set; }
         
    }

    public class cAdditionalDocumentInfo
    {
        public cAdditionalDocumentInfo()
        {
           
        }

        /// <summary>
        /// Declared with the base type, so the list can hold cAditionalInfoType1 and
        /// cAditionalInfoType2 entries together; callers must check the runtime type to reach their
        /// members.
        /// </summary>
        public List<cAdditionalInfoBase> AdditionalInfo { get; set; }
    }

    /// <summary>
    /// Has no members and only serves as the common type for the two variants.
    /// </summary>
    public class cAdditionalInfoBase
    {
        public cAdditionalInfoBase()
        {
            

        }
    

    }

    public class cAditionalInfoType1 : cAdditionalInfoBase
    {
        public cAditionalInfoType1() : base()
        {
          

        }
        public cAditionalData AditionalData { get; set; }
        public List<cInfo> AditionalInfo { get; set; }
    }

    /// <summary>
    /// Same members as cAditionalInfoType1, plus Code and Type.
    /// </summary>
    public class cAditionalInfoType2 : cAdditionalInfoBase
    {
        public cAditionalInfoType2() : base()
        {
         

        }
        public string Code { get; set; }
        public string Type { get; set; }
        public cAditionalData AditionalData { get; set; }
        public List<cInfo> AditionalInfo { get; set; }
    }

    public class cAditionalData
    {
        public cAditionalData()
        {
            
        }

        public List<cData> Data { get; set; }
    }

    public class cData
    {
        public cData()
        {
            

        }

        public List<cInfo> Info { get; set; }
        /// <summary>
        /// Typed object here, unlike the string Name in cInfo.
        /// </summary>
        public object Name { get; set; }
    }

    public class cInfo
    {
        public cInfo()
        {
 
        }

        public string Name { get; set; }
        /// <summary>
        /// Data and Value are both object; ctr fills only Value, so Data stays null for pairs built
        /// that way.
        /// </summary>
        public object Data { get; set; }
        public object Value { get; set; }


        /// <summary>
        /// Builds a pair in one call, e.g. ctr("x", 5) gives Name "x", Value 5 as a boxed int, and
        /// Data null.
        /// </summary>
        public static cInfo ctr(string sName, object oValue)
        {
            cInfo o = new cInfo();
            o.Name = sName;
            o.Value = oValue;

            return o;
        }
    }
}
