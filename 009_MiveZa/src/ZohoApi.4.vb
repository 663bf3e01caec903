' Declares plain data holders nested inside ZohoApi: default template id and name pairs, contact
' person records with a nested communication preference, and a currency summary. They carry no
' logic, and values are only stored and read through auto-properties. Property names are spelled
' in lower snake case, which Json.NET's default name matching binds to keys of the same spelling.
' The only link between types is the communication_preference property, which holds a
' cCommunication_Preference.
Imports Newtonsoft.Json.Linq

Imports System.ServiceModel
Imports System.Drawing

Imports Newtonsoft.Json

Imports GemBox.Pdf
Imports System.Data.SQLite

Imports TfhkaNet.IF.VE
Imports VmaxComVe
Imports CydeTra
Imports System.Windows.Forms
Imports DevComponents.DotNetBar2

Imports RestSharp

Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports CydeTra.AppFiscal
Imports PellaRa

Imports GarreTec.AppFiscal
Imports TelteVan.AppFiscal
Imports JalviMex.AppFiscal

Partial Public Class ZohoApi

#Region "Varios"
    ''' <summary>
    ''' Holds an id and a name for each document kind's default template, in separate print and
    ''' email variants. Every member is a String, so any value never assigned stays Nothing.
    ''' </summary>
    Public Class cDefault_Templates

        Public Property statement_template_id() As String
        Public Property statement_template_name() As String

        Public Property invoice_template_id() As String
        Public Property invoice_template_name() As String

        Public Property bill_template_id() As String
        Public Property bill_template_name() As String

        Public Property estimate_template_id() As String
        Public Property estimate_template_name() As String

        Public Property creditnote_template_id() As String
        Public Property creditnote_template_name() As String

        Public Property purchaseorder_template_id() As String
        Public Property purchaseorder_template_name() As String

        Public Property salesorder_template_id() As String
        Public Property salesorder_template_name() As String

        Public Property paymentthankyou_template_id() As String
        Public Property paymentthankyou_template_name() As String

        Public Property invoice_email_template_id() As String
        Public Property invoice_email_template_name() As String

        Public Property estimate_email_template_id() As String
        Public Property estimate_email_template_name() As String

        Public Property creditnote_email_template_id() As String
        Public Property creditnote_email_template_name() As String

        Public Property purchaseorder_email_template_id() As String
        Public Property purchaseorder_email_template_name() As String

        Public Property salesorder_email_template_id() As String
        Public Property salesorder_email_template_name() As String

        Public Property paymentthankyou_email_template_id() As String
        Public Property paymentthankyou_email_template_name() As String

        Public Property payment_remittance_email_template_id() As String
        Public Property payment_remittance_email_template_name() As String

    End Class


    ''' <summary>
    ''' Describes one contact person. The Boolean flags default to False when never set, so a
    ''' missing flag cannot be told apart from an explicit False.
    ''' </summary>
    Public Class cContact_Persons

        Public Property contact_person_id() As String
        Public Property salutation() As String
        Public Property first_name() As String
        Public Property last_name() As String
        Public Property email() As String
        Public Property phone() As String
        Public Property mobile() As String
        Public Property mobile_country_code() As String
        Public Property mobile_code_formatted() As String
        Public Property department() As String
        Public Property designation() As String
        Public Property skype() As String
        Public Property fax() As String
        Public Property zcrm_contact_id() As String
        Public Property is_portal_mfa_enabled() As Boolean
        Public Property is_added_in_portal() As Boolean
        Public Property can_invite() As Boolean
        Public Property is_primary_contact() As Boolean
        Public Property is_portal_invitation_accepted() As Boolean
        Public Property is_sms_enabled_for_cp() As Boolean
        Public Property photo_url() As String
        ''' <summary>
        ''' Holds a reference object that stays Nothing unless assigned, so code reading
        ''' is_email_enabled through it must check for Nothing first.
        ''' </summary>
        Public Property communication_preference() As cCommunication_Preference

    End Class


    ''' <summary>
    ''' Wraps a single flag so that it can sit as a nested object under a contact person.
    ''' </summary>
    Public Class cCommunication_Preference

        Public Property is_email_enabled() As Boolean

    End Class


    Partial Public Class cCustomer_Currency_Summaries

        ''' <summary>
        ''' The class is Partial, so these two members are combined with any other declaration of
        ''' the same class. Both members are Strings and start as Nothing.
        ''' </summary>
        Public Property currency_id() As String
        Public Property currency_code() As String

    End Class

#End Region

End Class
