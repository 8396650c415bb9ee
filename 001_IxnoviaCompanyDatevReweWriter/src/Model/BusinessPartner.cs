using System;
using System.Collections.Generic;

namespace Ixnovia.Company.Datev.Rewe.Model.V1
{
    /// <summary>
    /// One debitor or creditor of a Datev business partners file (Debitoren/Kreditoren). A null value leaves its field empty.
    /// </summary>
    public class BusinessPartner
    {
        public int? AccountNo { get; set; } = null;
        public string NameEnterprise { get; set; } = null;
        public string EnterprisePurpose { get; set; } = null;
        public string NameLivingPerson { get; set; } = null;
        public string SurNameLivingPerson { get; set; } = null;
        public string NameNotSpecified { get; set; } = null;
        public string AddressItemType { get; set; } = null;
        public string Caption { get; set; } = null;
        public string EuCountry { get; set; } = null;
        public string EuVatId { get; set; } = null;
        public string CorrespondenceTitle { get; set; } = null;
        public string Degree { get; set; } = null;
        public string TitleOfNobility { get; set; } = null;
        public string NamePrefix { get; set; } = null;
        public string AddressType { get; set; } = null;
        public string Street { get; set; } = null;
        public string PostOfficeBox { get; set; } = null;
        public string PostalCode { get; set; } = null;
        public string City { get; set; } = null;
        public string CountryCode { get; set; } = null;
        public string IndividualShippingInformation { get; set; } = null;
        public string AddressAppendix { get; set; } = null;
        public string AdditionalCorrespondenceTitle { get; set; } = null;
        public string AdditionalDeliveryText1 { get; set; } = null;
        public string AdditionalDeliveryText2 { get; set; } = null;
        public int? IsCorrespondenceAddress { get; set; } = null;
        public DateTime? ValidFrom { get; set; } = null;
        public DateTime? ValidTo { get; set; } = null;
        public string TelephoneNumber { get; set; } = null;
        public string TelephoneNumberRemarks { get; set; } = null;
        public string TelephoneNumberManagement { get; set; } = null;
        public string TelephoneNumberManagementRemarks { get; set; } = null;
        public string EMailAddress { get; set; } = null;
        public string EMailAddressRemarks { get; set; } = null;
        public string WebSite { get; set; } = null;
        public string WebSiteRemarks { get; set; } = null;
        public string TelefaxNumber { get; set; } = null;
        public string TelefaxNumberRemarks { get; set; } = null;
        public string OtherCommunicationNumber { get; set; } = null;
        public string OtherCommunicationNumberRemarks { get; set; } = null;
        public string Salutation { get; set; } = null;
        public string ComplimentaryClose { get; set; } = null;
        public string CustomerNumber { get; set; } = null;
        public string TaxNumber { get; set; } = null;
        public int? LanguageID { get; set; } = null;
        public string ContactPerson { get; set; } = null;
        public string Deputy { get; set; } = null;
        public string Clerk { get; set; } = null;
        public bool? IsVariousAccount { get; set; } = null;
        public int? OutputDestination { get; set; } = null;
        public string CurrencyManagement { get; set; } = null;
        public int? CreditLimit { get; set; } = null;
        public int? TermOfPaymentId { get; set; } = null;
        public int? DueDays { get; set; } = null;
        public decimal? CashDiscountRate { get; set; } = null;
        public int? CreditorDueDays1 { get; set; } = null;
        public decimal? CreditorCashDiscountRate1 { get; set; } = null;
        public int? CreditorDueDays2 { get; set; } = null;
        public decimal? CreditorCashDiscountRate2 { get; set; } = null;
        public int? CreditorGrossDays3 { get; set; } = null;
        public int? CreditorDueDays4 { get; set; } = null;
        public decimal? CreditorCashDiscountRate4 { get; set; } = null;
        public int? CreditorDueDays5 { get; set; } = null;
        public decimal? CreditorCashDiscountRate5 { get; set; } = null;
        public int? DunningProcedure { get; set; } = null;
        public int? AccountStatement { get; set; } = null;
        public int? AccountStatementText { get; set; } = null;
        public decimal? DunningLimitAmount { get; set; } = null;
        public decimal? DunningLimitPercent { get; set; } = null;
        public string InterestCalculationMode { get; set; } = null;
        public decimal? DunningInterestRate1 { get; set; } = null;
        public decimal? DunningInterestRate2 { get; set; } = null;
        public decimal? DunningInterestRate3 { get; set; } = null;
        public string DirectDebit { get; set; } = null;
        public string DirectDebitProcedure { get; set; } = null;
        public int? ClientBankPosition { get; set; } = null;
        public string PaymentMedium { get; set; } = null;
        public string AdditionalCorrespondenceTitleInvoice { get; set; } = null;
        public string AdditionalInvoiceAddressItemType { get; set; } = null;
        public string StreetInvoiceAdress { get; set; } = null;
        public string PostOfficeBoxInvoice { get; set; } = null;
        public string PostalCodeInvoice { get; set; } = null;
        public string CityInvoice { get; set; } = null;
        public string CountryCodeInvoice { get; set; } = null;
        public string IndividualShippingInformationInvoice { get; set; } = null;
        public string AddressAppendixInvoice { get; set; } = null;
        public string AdditionalDeliveryTextInvoice1 { get; set; } = null;
        public string AdditionalDeliveryTextInvoice2 { get; set; } = null;
        public DateTime? ValidFromInvoice { get; set; } = null;
        public DateTime? ValidToInvoice { get; set; } = null;
        public string ForeignSystemNumber { get; set; } = null;
        public bool? IsInsolvent { get; set; } = null;
        public int? CorrespondingCreditorAccount { get; set; } = null;
        public DateTime? DunningBlock { get; set; } = null;
        public DateTime? DirectDebitBlock { get; set; } = null;
        public DateTime? TempPaymentBlock { get; set; } = null;
        public int? DunningFeesCalculationMode { get; set; } = null;
        public decimal? DunningFee1 { get; set; } = null;
        public decimal? DunningFee2 { get; set; } = null;
        public decimal? DunningFee3 { get; set; } = null;
        public int? FlatFeeCalculationMode { get; set; } = null;
        public decimal? DelayFlatFee1 { get; set; } = null;
        public decimal? DelayFlatFee2 { get; set; } = null;
        public decimal? DelayFlatFee3 { get; set; } = null;
        public string AlternateSearchName { get; set; } = null;
        public int? Status { get; set; } = null;
        public int? CorrespondenceAddressChangedManual { get; set; } = null;
        public string IndividualCorrespondenceAddress { get; set; } = null;
        public int? InvoiceAddressChangedManual { get; set; } = null;
        public string IndividualInvoiceAddress { get; set; } = null;
        public string DebtorPeriodCalculationMode { get; set; } = null;
        public int? DunningPeriodDays1 { get; set; } = null;
        public int? DunningPeriodDays2 { get; set; } = null;
        public int? DunningPeriodDays3 { get; set; } = null;

        #region lists written into numbered fields
        public List<Bank> Banks { get; set; } = new List<Bank>();
        public List<int> DunningTexts { get; set; } = new List<int>();
        public List<string> IndividualFields { get; set; } = new List<string>();
        public List<string> SepaMandateReferences { get; set; } = new List<string>();
        #endregion
    }
}
