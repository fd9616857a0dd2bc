Imports System.Data.SqlClient
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Mail
Imports System.Security.Cryptography
Imports System.Collections
Imports System.Web.Security
Imports System.Globalization
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Xml
Imports System.Web.UI

Public Class Utilitys

    ''' <summary>
    ''' Replace string for Update to SQL database
    ''' </summary>
    ''' <param name="strText">String for Modify</param>
    ''' <returns>String replace "'" to send to SQL</returns>
    ''' <remarks></remarks>
    Public Shared Function ReplaceSuitableStringForSQL(strText As String) As String
        Dim vValue As String = strText
        vValue = vValue.Replace("\", "\\")
        vValue = vValue.Replace("'-'", "")
        vValue = vValue.Replace("''", "")
        vValue = vValue.Replace("'&'", "")
        vValue = vValue.Replace("'*'", "")
        vValue = vValue.Replace("' or''-'", "")
        vValue = vValue.Replace("' or 'x'='x", "")
        vValue = vValue.Replace("' or 'x'='x", "")
        vValue = vValue.Replace("'", "''")
        Return vValue
    End Function

    Public Shared Function Replace(str As String) As String
        Return str.Replace("'", "")
    End Function

    ''' <summary>
    ''' Format date for mysql not supported milliseconds
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FormatDateForMySQL(dt As DateTime) As String
        Dim provider As CultureInfo = CultureInfo.InvariantCulture
        Return "{ d " & "'" & dt.ToString("yyyy-MM-dd", provider) & "' }"
    End Function

    ''' <summary>
    ''' Format date for mysql not supported milliseconds
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FormatDateTimeForMySQL(dt As DateTime) As String
        Dim provider As CultureInfo = CultureInfo.InvariantCulture
        Return "{ ts " & "'" & dt.ToString("yyyy-MM-dd HH:mm:ss", provider) & "' }"
    End Function

    ''' <summary>
    ''' Ping IP Address
    ''' </summary>
    ''' <param name="szIPAddress">IP Address for ping</param>
    ''' <param name="setTimeout">set Timeout value</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Shared Function PingIPAddress(szIPAddress As String, setTimeout As Integer) As Boolean
        Try
            Dim ping As New Ping()
            Dim reply As PingReply = ping.Send(szIPAddress, setTimeout)
            If reply.Status <> IPStatus.Success Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Formats date value for SQL statements
    ''' </summary>
    ''' <param name="zDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FormatDate(zDate As DateTime) As String
        Dim provider As CultureInfo = CultureInfo.InvariantCulture
        Dim strDate As String = "{d " & "'" & zDate.ToString("yyyy-MM-dd", provider) & "'}"
        Return strDate
    End Function

    ''' <summary>
    ''' Formats date/time value for SQL statements
    ''' </summary>
    ''' <param name="zDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FormatDateTime(zDate As DateTime) As String
        Dim provider As CultureInfo = CultureInfo.InvariantCulture
        Dim strDate As String = "{ts " & "'" & zDate.ToString("yyyy-MM-dd HH:mm:ss", provider) & "'}"
        Return strDate
    End Function

    ''' <summary>
    ''' Validating User Name Input
    ''' </summary>
    ''' <param name="strUsename">String Used for valid</param>
    ''' <returns>Boolean: True False</returns>
    ''' <remarks></remarks>
    Public Shared Function FormatUserName(strUsename As String) As Boolean
        If Not Regex.IsMatch(strUsename, "^[a-zA-Z'.\s]{1,40}$") Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Validating Password Input
    ''' </summary>
    ''' <param name="strPassword">String Used for valid</param>
    ''' <returns>Boolean: True False</returns>
    ''' <remarks></remarks>
    Public Shared Function FormatPassword(strPassword As String) As Boolean
        'Minimum 8 and Maximum 10 characters at least 1 Uppercase Alphabet, 1 Lowercase Alphabet and 1 Number
        If Not Regex.IsMatch(strPassword, "^(?=.*\d)(?=.*[a-z])(?=.*[A-Z]).{8,10}$") Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Validating Phone Number Input
    ''' </summary>
    ''' <param name="strPhoneNumber">String Used for valid</param>
    ''' <returns>Boolean: True False</returns>
    ''' <remarks></remarks>
    Public Shared Function FormatPhoneNumber(strPhoneNumber As String) As Boolean
        'Re for United states '^[01]?[- .]?(\([2-9]\d{2}\)|[2-9]\d{2})[- .]?\d{3}[- .]?\d{4}$'
        If Not Regex.IsMatch(strPhoneNumber, "^[01]?[- .]?(\([2-9]\d{2}\)|[2-9]\d{2})[- .]?\d{3}[- .]?\d{4}$") Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Validating Email Input
    ''' </summary>
    ''' <param name="strEmail">String Used for valid</param>
    ''' <returns>Boolean: True False</returns>
    ''' <remarks></remarks>
    Public Shared Function FormatEmail(strEmail As String) As Boolean
        If Not Regex.IsMatch(strEmail, "^(?(" & """" & ")(" & """" & ".+?" & """" & "@)|(([0-9a-zA-Z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-zA-Z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,6}))$") Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Validating ZipCode Number Input
    ''' </summary>
    ''' <param name="strZipCode">String Used for valid</param>
    ''' <returns>Boolean: True False</returns>
    ''' <remarks></remarks>
    Public Shared Function FormatZipCode(strZipCode As String) As Boolean
        If Not Regex.IsMatch(strZipCode, "^(\d{5}-\d{4}|\d{5}|\d{9})$|^([a-zA-Z]\d[a-zA-Z] \d[a-zA-Z]\d)$") Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Create encode password 
    ''' </summary>
    ''' <param name="strPwd">Password String</param>
    ''' <returns>Password Encode</returns>
    ''' <remarks></remarks>
    Public Shared Function HashPassword(strPwd As String) As String
        Dim strPassword As String = FormsAuthentication.HashPasswordForStoringInConfigFile(strPwd, "SHA1")
        Return strPassword
    End Function

    ''' <summary>
    ''' Send Email
    ''' </summary>
    ''' <param name="EmailFrom">Email Address From</param>
    ''' <param name="EmailTo">Email Address To</param>
    ''' <param name="EmailSubject">Subject of Email</param>
    ''' <param name="EmailCC">Email CC</param>
    ''' <param name="EmailMessage">Message of Email</param>
    ''' <param name="SMTPServer">SMTP Server Name</param>
    ''' <param name="resultText">Display Error</param>
    ''' <returns>Boolean: True False</returns>
    ''' <remarks></remarks>
    Public Shared Function SendEmail(EmailFrom As String, EmailTo As String, EmailSubject As String, _
                       EmailCC As String, _
                       EmailMessage As String, SMTPServer As String, ByRef resultText As String) As Boolean
        Try
            Dim mmail As New MailMessage()
            Dim alreadyToSend As Boolean = False
            Dim strRE As String = "^(?(" & """" & ")(" & """" & ".+?" & """" & "@)|(([0-9a-zA-Z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-zA-Z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,6}))$"
            If Not Regex.IsMatch(EmailFrom, strRE) Then
                resultText = "Error,Invalid from email address"
                Return False
            End If
            If Not Regex.IsMatch(EmailTo, strRE) Then
                resultText = "Error,Invalid EmailTo email address"
                Return False
            End If
            If Trim(EmailSubject) = "" Then
                resultText = "Error,Subject of email is blank"
                Return False
            End If
            If Trim(EmailFrom) <> "" And Trim(EmailTo) <> "" Then
                mmail.From = EmailFrom
                mmail.To = EmailTo
                mmail.Subject = EmailSubject
                mmail.BodyFormat = MailFormat.Html
                mmail.Cc = ""
                mmail.Body = EmailMessage
                SmtpMail.SmtpServer = SMTPServer
                SmtpMail.Send(mmail)
                alreadyToSend = True
            End If
            If Trim(EmailCC) <> "" Then
                mmail.From = EmailFrom
                mmail.To = EmailCC
                mmail.Subject = EmailSubject
                mmail.BodyFormat = MailFormat.Html
                mmail.Cc = ""
                mmail.Body = EmailMessage
                SmtpMail.SmtpServer = SMTPServer
                SmtpMail.Send(mmail)
            End If
            If alreadyToSend Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            resultText = "<li class=""redText"">Error,There was and error Sending the mail: " & ex.Message & "</li>"
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Get HTable From Xml
    ''' </summary>
    ''' <param name="requestXML">Param XML</param>
    ''' <returns>Hashtable</returns>
    ''' <remarks></remarks>
    Public Shared Function getHTableFromXML(requestXML As String) As Hashtable
        Dim hTable As New Hashtable()
        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.LoadXml(requestXML)
        Dim xmlNodes As XmlNodeList = xmlDoc.ChildNodes()
        Dim root As XmlNode
        If (xmlNodes.Count >= 1) Then
            root = xmlDoc.DocumentElement
            Dim childNodes As XmlNodeList = root.ChildNodes()
            If (childNodes.Count >= 1) Then
                Dim child As XmlNode
                For Each child In childNodes
                    hTable.Add(child.Name, child.InnerText)
                Next
            Else
                hTable = Nothing
            End If
        Else
            hTable = Nothing
        End If
        Return hTable
    End Function

    ''' <summary>
    ''' Create new GUID
    ''' </summary>
    ''' <returns>String GUID</returns>
    ''' <remarks></remarks>
    Public Shared Function GenerateGUID() As String
        Return Guid.NewGuid().ToString()
    End Function

    ''' <summary>
    ''' Create DropDownList Date
    ''' </summary>
    ''' <param name="FormNameParam">Identify the form name</param>
    ''' <param name="LangIDValue">Identify the language 1=English 2=Thai</param>
    ''' <param name="SelDay">Select Day</param>
    ''' <param name="SelMonth">Select Month</param>
    ''' <param name="SelYear">Select Year</param>
    ''' <param name="StYear">Select StartYear</param>
    ''' <param name="EnYear">Select EndYear</param>
    ''' <param name="VisibleValue">Identify the dropdownlist enabled or disabled</param>
    ''' <param name="ShowDayValue">Identify the Day value to show/hide</param>
    ''' <param name="ShowMonthValue">Identify the Month value to show/hide</param>
    ''' <param name="ShowYearValue">Identify the Year value to show/hide</param>
    ''' <returns>String DropDownList HTML</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowDropDownListDate(FormNameParam As String, LangIDValue As Integer, _
                                                SelDay As Integer, SelMonth As Integer, SelYear As Integer, _
                                                StYear As Integer, EnYear As Integer, VisibleValue As Boolean, _
                                                ShowDayValue As Boolean, ShowMonthValue As Boolean, ShowYearValue As Boolean) As String

        Dim IsPostBack As Boolean = False

        Dim strHTML As String = ""
        Dim strMonths(11) As String

        Dim strDefault As String = ""
        If (VisibleValue = False) Then
            strDefault = "disabled"
        End If

        Dim strPostBack As String = ""

        If (IsPostBack = True) Then
            strPostBack = "onchange=" & """" & "submit()" & """"
        End If

        Dim strMonth As String
        Dim strDay As String
        Dim strMonthTitle As String
        Dim strYear As String
        If (LangIDValue = 2) Then
            strMonth = "มกราคม,กุมภาพันธ์,มีนาคม,เมษายน,พฤษภาคม,มิถุนายน,กรกฎาคม,สิงหาคม,กันยายน,ตุลาคม,พฤศจิกายน,ธันวาคม"
            strDay = "วัน:"
            strMonthTitle = "เดือน:"
            strYear = "ปี:"
        Else
            strMonth = "January,February,March,April,May,June,July,August,September,October,November,December"
            strDay = "Day:"
            strMonthTitle = "Month:"
            strYear = "Year:"
        End If

        strMonths = strMonth.Split(",")

        If (ShowDayValue = True) Then
            strHTML &= "<select id=""" & FormNameParam & "_Day" & """ name=""" & FormNameParam & "_Day"" " & _
            strDefault & " " & strPostBack & "><option value="""">" & strDay
            For i As Integer = 1 To 31
                strHTML &= "<option value=""" & i & """"
                If (SelDay = i) Then
                    strHTML &= " selected"
                End If
                strHTML &= ">" & i
            Next
            strHTML &= "</select>"
        End If


        If (ShowMonthValue = True) Then
            strHTML &= "<select id=""" & FormNameParam & "_Month" & """ name=""" & FormNameParam & "_Month"" " & _
            strDefault & " " & strPostBack & "><option value="""">" & strMonthTitle
            For i As Integer = 1 To strMonths.Length
                strHTML &= "<option value=""" & i & """"
                If (SelMonth = i) Then
                    strHTML &= " selected"
                End If
                strHTML &= ">" & strMonths(i - 1)
            Next
            strHTML &= "</select>"
        End If

        Dim provider As CultureInfo = CultureInfo.InvariantCulture
        If (StYear = 0) Then
            StYear = CInt(System.DateTime.Now.ToString("yyyy", provider)) - 100
        ElseIf (StYear > 0) Then
            StYear = CInt(System.DateTime.Now.ToString("yyyy", provider)) - StYear
        Else
            StYear = CInt(System.DateTime.Now.ToString("yyyy", provider))
        End If

        If (EnYear = 0) Then
            EnYear = CInt(System.DateTime.Now.ToString("yyyy", provider))
        Else
            EnYear = CInt(System.DateTime.Now.ToString("yyyy", provider)) + EnYear
        End If

        If (ShowYearValue = True) Then
            strHTML &= "<select id=""" & FormNameParam & "_Year" & """ name=""" & FormNameParam & "_Year"" " & _
            strDefault & " " & strPostBack & "><option value="""">" & strYear
            For i As Integer = StYear To EnYear
                strHTML &= "<option value=""" & i & """"
                If (SelYear = i) Then
                    strHTML &= " selected"
                End If
                If (LangIDValue = 2) Then
                    strHTML &= ">" & (i + 543)
                Else
                    strHTML &= ">" & i
                End If
            Next
            strHTML &= "</select>"
        End If

        Return strHTML
    End Function

    ''' <summary>
    ''' Create DropDownList Date
    ''' </summary>
    ''' <param name="FormNameParam">Identify the form name</param>
    ''' <param name="LangIDValue">Identify the language 1=English 2=Thai</param>
    ''' <param name="CSSClass">Identify CSS Class</param>
    ''' <param name="SelDay">Select Day</param>
    ''' <param name="SelMonth">Select Month</param>
    ''' <param name="SelYear">Select Year</param>
    ''' <param name="StYear">Select StartYear</param>
    ''' <param name="EnYear">Select EndYear</param>
    ''' <param name="VisibleValue">Identify the dropdownlist enabled or disabled</param>
    ''' <param name="ShowDayValue">Identify the Day value to show/hide</param>
    ''' <param name="ShowMonthValue">Identify the Month value to show/hide</param>
    ''' <param name="ShowYearValue">Identify the Year value to show/hide</param>
    ''' <returns>String DropDownList HTML</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowDropDownListDate(FormNameParam As String, CSSClass As String, LangIDValue As Integer, _
                                            SelDay As Integer, SelMonth As Integer, SelYear As Integer, _
                                            StYear As Integer, EnYear As Integer, VisibleValue As Boolean, _
                                            ShowDayValue As Boolean, ShowMonthValue As Boolean, ShowYearValue As Boolean) As String

        Dim IsPostBack As Boolean = False

        Dim strAddClass As String = ""
        Dim strHTML As String = ""
        Dim strMonths(11) As String

        Dim strDefault As String = ""
        If (VisibleValue = False) Then
            strDefault = "disabled"
        End If

        Dim strPostBack As String = ""

        If (IsPostBack = True) Then
            strPostBack = "onchange=" & """" & "submit()" & """"
        End If

        If (CSSClass <> "") Then
            strAddClass &= " Class=""" & CSSClass & """"
        End If


        Dim strMonth As String
        Dim strDay As String
        Dim strMonthTitle As String
        Dim strYear As String
        If (LangIDValue = 2) Then
            strMonth = "มกราคม,กุมภาพันธ์,มีนาคม,เมษายน,พฤษภาคม,มิถุนายน,กรกฎาคม,สิงหาคม,กันยายน,ตุลาคม,พฤศจิกายน,ธันวาคม"
            strDay = "วัน:"
            strMonthTitle = "เดือน:"
            strYear = "ปี:"
        Else
            strMonth = "January,February,March,April,May,June,July,August,September,October,November,December"
            strDay = "Day:"
            strMonthTitle = "Month:"
            strYear = "Year:"
        End If

        strMonths = strMonth.Split(",")

        If (ShowDayValue = True) Then
            strHTML &= "<select id=""" & FormNameParam & "_Day" & """ name=""" & FormNameParam & "_Day"" " & _
            strDefault & " " & strPostBack & " " & strAddClass & " ><option value="""">" & strDay
            For i As Integer = 1 To 31
                strHTML &= "<option value=""" & i & """"
                If (SelDay = i) Then
                    strHTML &= " selected"
                End If
                strHTML &= ">" & i
            Next
            strHTML &= "</select>"
        End If

        If (ShowMonthValue = True) Then
            strHTML &= "<select id=""" & FormNameParam & "_Month" & """ name=""" & FormNameParam & "_Month"" " & _
            strDefault & " " & strPostBack & " " & strAddClass & "><option value="""">" & strMonthTitle
            For i As Integer = 1 To strMonths.Length
                strHTML &= "<option value=""" & i & """"
                If (SelMonth = i) Then
                    strHTML &= " selected"
                End If
                strHTML &= ">" & strMonths(i - 1)
            Next
            strHTML &= "</select>"
        End If

        Dim provider As CultureInfo = CultureInfo.InvariantCulture
        If (StYear = 0) Then
            StYear = CInt(System.DateTime.Now.ToString("yyyy", provider)) - 100
        ElseIf (StYear > 0) Then
            StYear = CInt(System.DateTime.Now.ToString("yyyy", provider)) - StYear
        Else
            StYear = CInt(System.DateTime.Now.ToString("yyyy", provider))
        End If

        If (EnYear = 0) Then
            EnYear = CInt(System.DateTime.Now.ToString("yyyy", provider))
        Else
            EnYear = CInt(System.DateTime.Now.ToString("yyyy", provider)) + EnYear
        End If

        If (ShowYearValue = True) Then
            strHTML &= "<select id=""" & FormNameParam & "_Year" & """ name=""" & FormNameParam & "_Year"" " & _
            strDefault & " " & strPostBack & " " & strAddClass & "><option value="""">" & strYear
            For i As Integer = StYear To EnYear
                strHTML &= "<option value=""" & i & """"
                If (SelYear = i) Then
                    strHTML &= " selected"
                End If
                If (LangIDValue = 2) Then
                    strHTML &= ">" & (i + 543)
                Else
                    strHTML &= ">" & i
                End If
            Next
            strHTML &= "</select>"
        End If

        Return strHTML
    End Function

    ''' <summary>
    ''' Create DropDownList Time
    ''' </summary>
    ''' <param name="FormNameParam">Identify the form name</param>
    ''' <param name="LangIDValue">Identify the language 1=English 2=Thai</param>
    ''' <param name="SelHour">Select Hour</param>
    ''' <param name="SelMinute">Select Minute</param>
    ''' <param name="VisibleValue">Identify the dropdownlist enabled or disabled</param>
    ''' <param name="ShowHHValue">Identify the Hour value to show/hide</param>
    ''' <param name="ShowMMValue">Identify the Minute value to show/hide</param>
    ''' <returns>String DropDownList HTML</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowDropDownListTime(FormNameParam As String, LangIDValue As Integer, _
                                                SelHour As Integer, SelMinute As Integer, _
                                                VisibleValue As Boolean, ShowHHValue As Boolean, _
                                                ShowMMValue As Boolean) As String

        Dim IsPostBack As Boolean = False
        Dim HHValue As Integer = 23

        Dim strHTML As String = ""
        Dim strMinutes(11) As String

        Dim strDefault As String = ""
        If (VisibleValue = False) Then
            strDefault = "disabled"
        End If

        Dim strPostBack As String = ""

        If (IsPostBack = True) Then
            strPostBack = "onchange=" & """" & "submit()" & """"
        End If


        Dim strMinute As String
        Dim strHour As String
        Dim strMinuteTitle As String
        If (LangIDValue = 2) Then
            strMinute = "00,05,10,15,20,25,30,35,40,45,50,55"
            strHour = "ชั่วโมง:"
            strMinuteTitle = "นาที:"
        Else
            strMinute = "00,05,10,15,20,25,30,35,40,45,50,55"
            strHour = "HH:"
            strMinuteTitle = "mm:"
        End If

        If (ShowHHValue = True) Then
            strHTML &= "<select id=""" & FormNameParam & "_Hour" & """ name=""" & FormNameParam & "_Hour"" " & _
            strDefault & " " & strPostBack & "><option value="""">" & strHour
            For i As Integer = 0 To HHValue
                strHTML &= "<option value=""" & i & """"
                If (SelHour = i) Then
                    strHTML &= " selected"
                End If
                Dim id As String = CStr(i)
                id = id.PadLeft(2, "0"c)
                strHTML &= ">" & id
            Next
            strHTML &= "</select>"
        End If

        strMinutes = strMinute.Split(",")

        If (ShowMMValue = True) Then
            strHTML &= "<select id=""" & FormNameParam & "_Minute" & """ name=""" & FormNameParam & "_Minute"" " & _
            strDefault & " " & strPostBack & "><option value="""">" & strMinuteTitle
            For i As Integer = 1 To strMinutes.Length
                strHTML &= "<option value=""" & strMinutes(i - 1) & """"
                If (SelMinute = CInt(strMinutes(i - 1))) Then
                    strHTML &= " selected"
                End If
                strHTML &= ">" & strMinutes(i - 1)
            Next
            strHTML &= "</select>"
        End If

        Return strHTML
    End Function

    ''' <summary>
    ''' Create DropDownList Time
    ''' </summary>
    ''' <param name="FormNameParam">Identify the form name</param>
    ''' <param name="LangIDValue">Identify the language 1=English 2=Thai</param>
    ''' <param name="SelHour">Select Hour</param>
    ''' <param name="CSSClass">Identify CSS Class</param>
    ''' <param name="SelMinute">Select Minute</param>
    ''' <param name="VisibleValue">Identify the dropdownlist enabled or disabled</param>
    ''' <param name="ShowHHValue">Identify the Hour value to show/hide</param>
    ''' <param name="ShowMMValue">Identify the Minute value to show/hide</param>
    ''' <returns>String DropDownList HTML</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowDropDownListTime(FormNameParam As String, CSSClass As String, LangIDValue As Integer, _
                                               SelHour As Integer, SelMinute As Integer, _
                                               VisibleValue As Boolean, ShowHHValue As Boolean, _
                                               ShowMMValue As Boolean) As String

        Dim IsPostBack As Boolean = False
        Dim HHValue As Integer = 23
        Dim MMValue As Integer = 59

        Dim strAddClass As String = ""
        Dim strHTML As String = ""

        Dim strDefault As String = ""
        If (VisibleValue = False) Then
            strDefault = "disabled"
        End If

        Dim strPostBack As String = ""

        If (IsPostBack = True) Then
            strPostBack = "onchange=" & """" & "submit()" & """"
        End If

        If (CSSClass <> "") Then
            strAddClass &= " Class=""" & CSSClass & """"
        End If

        Dim strHour As String
        Dim strMinuteTitle As String
        If (LangIDValue = 2) Then
            strHour = "ชั่วโมง:"
            strMinuteTitle = "นาที:"
        Else
            strHour = "HH:"
            strMinuteTitle = "mm:"
        End If


        If (ShowHHValue = True) Then
            strHTML &= "<select id=""" & FormNameParam & "_Hour" & """ name=""" & FormNameParam & "_Hour"" " & _
            strDefault & " " & strPostBack & " " & strAddClass & "><option value="""">" & strHour
            For i As Integer = 0 To HHValue
                Dim id As String
                id = i.ToString().PadLeft(2, "0"c)
                strHTML &= "<option value=""" & i & """"
                If (SelHour = i) Then
                    strHTML &= " selected"
                End If

                strHTML &= ">" & id
            Next
            strHTML &= "</select>"
        End If


        If (ShowMMValue = True) Then
            strHTML &= "<select id=""" & FormNameParam & "_Minute" & """ name=""" & FormNameParam & "_Minute"" " & _
            strDefault & " " & strPostBack & " " & strAddClass & "><option value="""">" & strMinuteTitle
            For i As Integer = 0 To MMValue
                Dim id As String
                id = i.ToString().PadLeft(2, "0"c)
                strHTML &= "<option value=""" & i & """"
                If (SelMinute = i) Then
                    strHTML &= " selected"
                End If
                strHTML &= ">" & id
            Next
            strHTML &= "</select>"
        End If

        Return strHTML
    End Function

    ''' <summary>
    ''' Create DropDownList Sex
    ''' </summary>
    ''' <param name="FormNameParam">Identify the form name</param>
    ''' <param name="LangIDValue">Identify the language 1=English 2=Thai</param>
    ''' <param name="SelSex">Select Sex</param>
    ''' <param name="VisibleValue">Identify the dropdownlist enabled or disabled</param>
    ''' <returns>String DropDownList HTML</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowDropDownListSex(FormNameParam As String, LangIDValue As Integer, SelSex As Integer, VisibleValue As Boolean) As String

        Dim IsPostBack As Boolean = False

        Dim strHTML As String = ""
        Dim strType(1) As String

        Dim strDefault As String = ""
        If (VisibleValue = False) Then
            strDefault = "disabled"
        End If

        Dim strPostBack As String = ""

        If (IsPostBack = True) Then
            strPostBack = "onchange=" & """" & "submit()" & """"
        End If


        Dim strSex As String
        Dim strStype As String
        If (LangIDValue = 2) Then
            strSex = "ชาย,หญิง"
            strStype = "เลือกเพศ:"
        Else
            strSex = "Male,FeMale"
            strStype = "Select Sex:"
        End If

        strType = strSex.Split(",")

        strHTML &= "<select name=""" & FormNameParam & "_Sex"" " & strDefault & " " & strPostBack & ">" & _
                "<option value="""">" & strStype
        For i As Integer = 1 To strType.Length
            strHTML &= "<option value=""" & i & """"
            If (SelSex = i) Then
                strHTML &= " selected"
            End If
            strHTML &= ">" & strType(i - 1)
        Next

        strHTML &= "</select>"

        Return strHTML
    End Function

    ''' <summary>
    ''' Create new DropDownList
    ''' </summary>
    ''' <param name="FormNameParam">Identify the form name</param>
    ''' <param name="DefaultName">Identify the default name to display</param>
    ''' <param name="VisibleValue">Identify the dropdownlist enabled or disabled</param>
    ''' <param name="dtData">Identify the DataTable to use bind data to dropdownlist</param>
    ''' <param name="SelectValue">Identify the Selected value</param>
    ''' <param name="ColumnValue">Identify the value column of DataTable to use bind for dropdownlist value</param>
    ''' <param name="ColumnText">Identify the value column of DataTable to use bind for display dropdownlist text</param>
    ''' <returns>String DropDownList HTML</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowDropDownList(FormNameParam As String, DefaultName As String, VisibleValue As Boolean, _
                                         dtData As DataTable, SelectValue As Integer, _
                                         ColumnValue As String, ColumnText As String) As String

        Dim IsPostBack As Boolean = False

        Dim strHTML As String = ""
        Dim strDefault As String = ""
        If (VisibleValue = False) Then
            strDefault = "disabled"
        End If

        Dim strPostBack As String = ""

        If (IsPostBack = True) Then
            strPostBack = "onchange=" & """" & "submit()" & """"
        End If

        strHTML &= "<select name=""" & FormNameParam & "_Data"" " & strDefault & " " & strPostBack & _
            "><option value="""">" & DefaultName & ":"

        If (dtData.Rows.Count > 0) Then
            For i As Integer = 0 To dtData.Rows.Count - 1
                strHTML += "<option value=""" & HttpUtility.HtmlEncode(dtData.Rows(i).Item(ColumnValue)) & """"
                If (SelectValue = dtData.Rows(i).Item(ColumnValue)) Then
                    strHTML += " selected"
                End If
                If (IsDBNull(dtData.Rows(i).Item(ColumnText)) = False) Then
                    strHTML += ">" & HttpUtility.HtmlEncode(dtData.Rows(i).Item(ColumnText))
                Else
                    strHTML += ">"
                End If
            Next
        End If
        strHTML += "</select>"
        Return strHTML
    End Function

    ''' <summary>
    ''' Create new RadioButtonList
    ''' </summary>
    ''' <param name="FormNameParam">Identify the form name</param>
    ''' <param name="VisibleValue">Identify the dropdownlist enabled or disabled</param>
    ''' <param name="dtData">Identify the DataTable to use bind data to dropdownlist</param>
    ''' <param name="SelectValue">Identify the Selected value</param>
    ''' <param name="ColumnValue">Identify the value column of DataTable to use bind for dropdownlist value</param>
    ''' <param name="ColumnText">Identify the value column of DataTable to use bind for display dropdownlist text</param>
    ''' <param name="RepeatDirection">RepeatDirection Any to RepeatDirection.Horizontal Or RepeatDirection.Vertical</param>
    ''' <returns>String RadioButtonList HTML</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowRadioButtonList(FormNameParam As String, VisibleValue As Boolean, dtData As DataTable, _
                               SelectValue As Integer, _
                               ColumnValue As String, ColumnText As String, ByVal RepeatDirection As RepeatDirection) As String

        Dim IsPostBack As Boolean = False

        Dim strHTML As String = ""
        Dim strDefault As String = ""
        If (VisibleValue = False) Then
            strDefault = "disabled"
        End If

        Dim strPostBack As String = ""

        If (IsPostBack = True) Then
            strPostBack = "onchange=" & """" & "submit()" & """"
        End If

        strHTML += "<table id=""" & FormNameParam & "_data" & """ border=""0"" width=""100%""><tbody>"
        If (dtData.Rows.Count > 0) Then
            If (RepeatDirection = RepeatDirection.Horizontal) Then
                strHTML += "<tr>"
            End If
            For i As Integer = 0 To dtData.Rows.Count - 1
                If (RepeatDirection = RepeatDirection.Vertical) Then
                    strHTML += "<tr>"
                End If
                strHTML += "<td nowrap=""nowrap""><input id=""" & FormNameParam & "_" & i & """ type=""radio"" name=""" & _
                            FormNameParam & """ value=""" & _
                            HttpUtility.HtmlEncode(dtData.Rows(i).Item(ColumnValue)) & """"
                If (SelectValue = dtData.Rows(i).Item(ColumnValue)) Then
                    strHTML += " checked"
                End If
                strHTML += _
                        "><label for=""" & FormNameParam & "_" & i & _
                        """>" & HttpUtility.HtmlEncode(dtData.Rows(i).Item(ColumnText)) & "</label></td>"

                If (RepeatDirection = RepeatDirection.Vertical) Then
                    strHTML += "</tr>"
                End If
            Next
            If (RepeatDirection = RepeatDirection.Horizontal) Then
                strHTML += "</tr>"
            End If
        End If
        strHTML += "</tbody></table>"
        Return strHTML
    End Function

    ''' <summary>
    ''' Create new CheckBoxList
    ''' </summary>
    ''' <param name="FormNameParam">Identify the form name</param>
    ''' <param name="VisibleValue">Identify the dropdownlist enabled or disabled</param>
    ''' <param name="dtData">Identify the DataTable to use bind data to dropdownlist</param>
    ''' <param name="SelectValue">Identify the Selected value</param>
    ''' <param name="ColumnValue">Identify the value column of DataTable to use bind for dropdownlist value</param>
    ''' <param name="ColumnText">Identify the value column of DataTable to use bind for display dropdownlist text</param>
    ''' <param name="RepeatDirection">RepeatDirection Any to RepeatDirection.Horizontal Or RepeatDirection.Vertical</param>
    ''' <returns>String CheckBoxList HTML</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowCheckBoxList(FormNameParam As String, VisibleValue As Boolean, dtData As DataTable, _
                               SelectValue As String, _
                               ColumnValue As String, ColumnText As String, ByVal RepeatDirection As RepeatDirection) As String

        Dim IsPostBack As Boolean = False

        Dim strHTML As String = ""
        Dim strDefault As String = ""
        If (VisibleValue = False) Then
            strDefault = "disabled"
        End If

        Dim strPostBack As String = ""

        If (IsPostBack = True) Then
            strPostBack = "onchange=" & """" & "submit()" & """"
        End If

        Dim arrSelectValue As String()
        If (SelectValue.IndexOf(",") >= 0) Then
            arrSelectValue = SelectValue.Split(",")
        Else
            ReDim arrSelectValue(0)
            arrSelectValue(0) = SelectValue
        End If

        strHTML += "<table id=""" & FormNameParam & "_data" & """ border=""0"" width=""100%""><tbody>"
        If (dtData.Rows.Count > 0) Then
            If (RepeatDirection = RepeatDirection.Horizontal) Then
                strHTML += "<tr>"
            End If
            For i As Integer = 0 To dtData.Rows.Count - 1
                If (RepeatDirection = RepeatDirection.Vertical) Then
                    strHTML += "<tr>"
                End If
                strHTML += "<td nowrap=""nowrap""><input id=""" & FormNameParam & "_" & i & """ type=""checkbox"" name=""" & _
                            FormNameParam & """ value=""" & _
                            HttpUtility.HtmlEncode(dtData.Rows(i).Item(ColumnValue)) & """"
                If (Not arrSelectValue Is Nothing) Then
                    For k As Integer = 0 To arrSelectValue.Length - 1
                        If (arrSelectValue(k) = dtData.Rows(i).Item(ColumnValue)) Then
                            strHTML += " checked"
                        End If
                    Next
                End If
                strHTML += _
                        "><label for=""" & FormNameParam & "_" & i & _
                        """>" & HttpUtility.HtmlEncode(dtData.Rows(i).Item(ColumnText)) & "</label></td>"

                If (RepeatDirection = RepeatDirection.Vertical) Then
                    strHTML += "</tr>"
                End If
            Next
            If (RepeatDirection = RepeatDirection.Horizontal) Then
                strHTML += "</tr>"
            End If
        End If
        strHTML += "</tbody></table>"
        Return strHTML
    End Function


    ''' <summary>
    ''' CaculateTime
    ''' </summary>
    ''' <returns>Result times</returns>
    ''' <remarks></remarks>
    Public Shared Function CalculateTime(startTime As DateTime, endTime As DateTime, showTime As ShowTime) As String


        Dim totalTime As String = ""

        Dim Hour As Long
        Dim Minute As Long
        Dim Second As Long
        Dim vMinute As Integer = 60
        Dim vHour As Integer = 3600

        If startTime = endTime Then
            totalTime = "0:00:00"
            Return totalTime
        End If

        Select Case showTime
            Case ShowTime.Hour
                totalTime = CStr(DateDiff("s", startTime, endTime) \ vHour)
            Case ShowTime.Minute
                totalTime = CStr(DateDiff("s", startTime, endTime) \ vMinute)
            Case ShowTime.Second
                totalTime = CStr(DateDiff("s", startTime, endTime))
            Case ShowTime.FormatTime
                Hour = DateDiff("s", startTime, endTime) \ vHour
                Minute = (DateDiff("s", startTime, endTime) - (Hour * vHour)) \ vMinute
                Second = DateDiff("s", startTime, endTime) - (Hour * vHour) - (Minute * vMinute)
                totalTime = Hour & ":" & Format(Minute, "00") & ":" & Format(Second, "00")
        End Select

        Return totalTime
    End Function

    ''' <summary>
    ''' Create Log Error File
    ''' </summary>
    ''' <param name="pathFile">Identify path file</param>
    ''' <param name="errorFrom">Identify errorFrom </param>
    ''' <param name="errorString">Identify error Text</param>
    ''' <param name="logFileName">Identify Log name File</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Shared Function WriteErrorLogFile(pathFile As String, errorFrom As String, errorString As String, logFileName As String) As Boolean
        Dim sFilePath As String
        sFilePath = pathFile & System.IO.Path.DirectorySeparatorChar & logFileName & "_" & Format(Now, "yyyyMMdd")
        sFilePath = sFilePath & ".txt"
        Dim objFileStream As FileStream
        Dim ErrorLogWriter As StreamWriter

        Try
            objFileStream = New FileStream(sFilePath, FileMode.Append, FileAccess.Write, FileShare.Write)
            ErrorLogWriter = New StreamWriter(objFileStream)

            ErrorLogWriter.WriteLine("Message At " & Format(Now, "dd-MM-yyyy hh:mm"))
            ErrorLogWriter.WriteLine(errorFrom & ": ")
            ErrorLogWriter.WriteLine(errorString)
            ErrorLogWriter.WriteLine("")
            ErrorLogWriter.WriteLine("--------------------------------------------------------------------------------")
            ErrorLogWriter.Close()
            objFileStream.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Download File
    ''' </summary>
    ''' <param name="_Request">Identify the HttpRequest</param>
    ''' <param name="_Response">Identify the HttpResponse</param>
    ''' <param name="_fileName">Identify the file name for download</param>
    ''' <param name="_fullPath">Identify the full path of file download </param>
    ''' <param name="_speed">Idenetify the speed to download file</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Shared Function ResponseDownloadFile(_Request As HttpRequest, _Response As HttpResponse, _
                                                _fileName As String, _fullPath As String, _speed As Long) As Boolean
        Try
            Dim myFile As New FileStream(_fullPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim br As New BinaryReader(myFile)
            Try
                '' Setting Header.  
                _Response.AddHeader("Accept-Ranges", "bytes")

                '' The base Stream is seek able, for assurance.  
                _Response.Buffer = False
                Dim fileLength As Long = myFile.Length
                Dim startBytes As Long = 0

                Dim pack As Integer = 10240
                '' Read the 10240 Bytes form the file  
                Dim sleep As Integer = CInt(1000 * pack \ _speed) + 1
                If Not _Request.Headers("Range") Is Nothing Then
                    '' If the Request Headers contain Range parameter.  
                    _Response.StatusCode = 206
                    Dim range As String() = _Request.Headers("Range").Split(New Char() {"="c, "-"c})
                    If range(1) = "" Then
                        startBytes = fileLength - Convert.ToInt64(range(2))
                    Else
                        startBytes = Convert.ToInt64(range(1))
                    End If
                    _Response.AddHeader("Content-Range", String.Format(" bytes {0}-{1}/{2}", startBytes, _
                                                                       fileLength - 1, fileLength))
                End If
                _Response.AddHeader("Content-Length", (fileLength - startBytes).ToString())
                _Response.AddHeader("Connection", "Keep-Alive")
                _Response.ContentType = "application/octet-stream"
                _Response.AddHeader("Content-Disposition", "attachment;filename=" & _
                                    HttpUtility.UrlEncode(_fileName, Encoding.UTF8))
                br.BaseStream.Seek(startBytes, SeekOrigin.Begin)

                Dim maxCount As Integer = CInt((fileLength - startBytes) \ pack) + 1
                For i As Integer = 0 To maxCount - 1
                    If _Response.IsClientConnected Then
                        _Response.BinaryWrite(br.ReadBytes(pack))
                        Threading.Thread.Sleep(sleep)
                    Else
                        i = maxCount
                    End If
                Next

            Catch
                Return False
            Finally
                br.Close()
                myFile.Close()
            End Try
        Catch
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Show TimeType For Caculate
    ''' </summary>
    ''' <remarks></remarks>
    Enum ShowTime
        Hour = 1
        Minute = 2
        Second = 3
        FormatTime = 4
    End Enum


    ''' <summary>
    ''' Repeatdirection type for RadioButtonList and CheckBoxList
    ''' </summary>
    ''' <remarks></remarks>
    Enum RepeatDirection
        Horizontal = 1
        Vertical = 2
    End Enum
End Class
