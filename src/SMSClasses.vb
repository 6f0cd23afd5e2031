''' <summary>
''' Plain data holders with public fields and no behavior. SMSTEXT holds one message; INBOX and SENT
''' each wrap an array of them, while DELETE and MOVE each wrap an array of SMSACTION records.
''' Contacts wraps an array of Contact entries, and GroupSMS carries one body for several
''' recipients.
''' </summary>
Public Class SMSTEXT
    Public ADDRESS As String
    Public CONTACTNAME As String
    Public BODY As String
    Public RECEIVED As Date
    Public ITEMID As String
    Public FOLDER As String
    Public [Type] As String
End Class

Public Class INBOX
    Public SMS() As SMSTEXT
End Class

Public Class SENT
    Public SMS() As SMSTEXT
End Class

Public Class SMSACTION
    Public ITEMID As String
    Public CURRENT_FOLDER As String
    Public NEW_FOLDER As String
End Class

Public Class DELETE
    Public SMS() As SMSACTION
End Class

Public Class MOVE
    Public SMS() As SMSACTION
End Class

Public Class Contacts
    Public person() As Contact
End Class

Public Class Contact
    Public FirstName As String
    Public LastName As String
    Public MobileTelephoneNumber As String
    Public HomeTelephoneNumber As String
    Public CompanyName As String
    Public BusinessTelephoneNumber As String
End Class

Public Class GroupSMS
    ''' <summary>
    ''' ADDRESS and CONTACTNAME are separate arrays, and nothing here keeps their lengths or order
    ''' matched.
    ''' </summary>
    Public ADDRESS() As String
    Public CONTACTNAME() As String
    Public BODY As String
    Public RECEIVED As Date
    Public ITEMID As String
    Public FOLDER As String
End Class
