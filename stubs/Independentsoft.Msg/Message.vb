' Stand-in for the Independentsoft MSG library's Message class (Independentsoft.Msg.Message), which no
' registry serves. This small working replacement reads an Outlook .msg file through MsgReader and gives
' the members the catalogue reads. Values come from MsgReader's typed members where it has them, else by
' the property ids of the published Outlook message format ([MS-OXPROPS]): PidTag ids, and for named
' properties their long ids, which MsgReader's GetMapiProperty maps (one below 0x100 by its low byte
' alone, as "24"). A value the file doesn't hold keeps its type's empty value: dates are Nothing then,
' and a code member takes the code its str* table shows blank (sensitivity: Normal). The file is read
' whole in the constructor and closed there.
Imports MsgReader.Outlook

Namespace Independentsoft.Msg

    Public Class Message
        'Outlook
        Public ReadOnly Property MessageClass As String
        Public ReadOnly Property Subject As String
        Public ReadOnly Property Keywords As List(Of String)
        Public ReadOnly Property DisplayTo As String
        Public ReadOnly Property MessageDeliveryTime As Date?
        'Communication
        Public ReadOnly Property SenderName As String
        Public ReadOnly Property Categories As List(Of String)
        Public ReadOnly Property Companies As List(Of String)
        Public ReadOnly Property ContactNames As List(Of String)
        Public ReadOnly Property ConversationTopic As String
        Public ReadOnly Property CreatorName As String
        Public ReadOnly Property DisableFullFidelity As Boolean
        Public ReadOnly Property FlagDueBy As Date?
        Public ReadOnly Property FlagIcon As Integer
        Public ReadOnly Property FlagStatus As Integer
        Public ReadOnly Property LastModifierName As String
        Public ReadOnly Property MessageCodePage As Integer
        Public ReadOnly Property Mileage As String
        Public ReadOnly Property NormalizedSubject As String
        Public ReadOnly Property OutlookVersion As String
        Public ReadOnly Property Priority As Integer
        Public ReadOnly Property ReminderOverrideDefault As Boolean
        Public ReadOnly Property ReminderPlaySound As Boolean
        Public ReadOnly Property ReminderSoundFile As String
        Public ReadOnly Property ReminderMinutesBeforeStart As Integer
        Public ReadOnly Property IsReminderSet As Boolean
        Public ReadOnly Property ReminderTime As Date?
        Public ReadOnly Property Sensitivity As Integer
        Public ReadOnly Property Attachments As New List(Of Attachment)
        Public ReadOnly Property Recipients As New List(Of Recipient)
        'Calendar
        Public ReadOnly Property AppointmentStartTime As Date?
        Public ReadOnly Property AppointmentEndTime As Date?
        Public ReadOnly Property AppointmentMessageClass As String
        Public ReadOnly Property BusyStatus As Integer
        Public ReadOnly Property Duration As Integer
        Public ReadOnly Property Label As Integer
        Public ReadOnly Property Location As String
        Public ReadOnly Property MeetingStatus As Integer
        Public ReadOnly Property RecurrencePatternDescription As String
        Public ReadOnly Property ResponseStatus As Integer
        Public ReadOnly Property TimeZone As String
        'Contact
        Public ReadOnly Property FileAs As String
        Public ReadOnly Property PrimaryPhone As String
        Public ReadOnly Property SelectedMailingAddress As Integer
        Public ReadOnly Property BusinessAddressStreet As String
        Public ReadOnly Property BusinessAddressCity As String
        Public ReadOnly Property BusinessAddressState As String
        Public ReadOnly Property BusinessAddressPostalCode As String
        Public ReadOnly Property BusinessAddressCountry As String
        Public ReadOnly Property BusinessAddressPostOfficeBox As String
        Public ReadOnly Property BusinessPhone As String
        Public ReadOnly Property BusinessPhone2 As String
        Public ReadOnly Property HomeAddressStreet As String
        Public ReadOnly Property HomeAddressCity As String
        Public ReadOnly Property HomeAddressState As String
        Public ReadOnly Property HomeAddressPostalCode As String
        Public ReadOnly Property HomeAddressCountry As String
        Public ReadOnly Property HomeAddressPostOfficeBox As String
        Public ReadOnly Property HomeFax As String
        Public ReadOnly Property HomePhone As String
        Public ReadOnly Property HomePhone2 As String
        Public ReadOnly Property OtherAddressStreet As String
        Public ReadOnly Property OtherAddressCity As String
        Public ReadOnly Property OtherAddressState As String
        Public ReadOnly Property OtherAddressPostalCode As String
        Public ReadOnly Property OtherAddressCountry As String
        Public ReadOnly Property OtherPhone As String
        Public ReadOnly Property Email1Address As String
        Public ReadOnly Property Email1DisplayAs As String
        Public ReadOnly Property Email1DisplayName As String
        Public ReadOnly Property Email1Type As String
        Public ReadOnly Property Email2Address As String
        Public ReadOnly Property Email2DisplayAs As String
        Public ReadOnly Property Email2DisplayName As String
        Public ReadOnly Property Email2Type As String
        Public ReadOnly Property Email3Address As String
        Public ReadOnly Property Email3DisplayAs As String
        Public ReadOnly Property Email3DisplayName As String
        Public ReadOnly Property Email3Type As String
        Public ReadOnly Property AssistentName As String
        Public ReadOnly Property AssistentPhone As String
        Public ReadOnly Property Birthday As Date?
        Public ReadOnly Property BusinessFax As String
        Public ReadOnly Property BusinessHomePage As String
        Public ReadOnly Property CallbackPhone As String
        Public ReadOnly Property CarPhone As String
        Public ReadOnly Property CellularPhone As String
        Public ReadOnly Property ChildrenNames As List(Of String)
        Public ReadOnly Property CompanyMainPhone As String
        Public ReadOnly Property CompanyName As String
        Public ReadOnly Property ComputerNetworkName As String
        Public ReadOnly Property ContactHasPicture As Boolean
        Public ReadOnly Property CustomerId As String
        Public ReadOnly Property DepartmentName As String
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property DisplayNamePrefix As String
        Public ReadOnly Property FtpSite As String
        Public ReadOnly Property Generation As String
        Public ReadOnly Property GivenName As String
        Public ReadOnly Property GovernmentId As String
        Public ReadOnly Property Hobbies As String
        Public ReadOnly Property Initials As String
        Public ReadOnly Property InstantMessengerAddress As String
        Public ReadOnly Property InternetFreeBusyAddress As String
        Public ReadOnly Property Isdn As String
        Public ReadOnly Property ManagerName As String
        Public ReadOnly Property MiddleName As String
        Public ReadOnly Property Nickname As String
        Public ReadOnly Property OfficeLocation As String
        Public ReadOnly Property Pager As String
        Public ReadOnly Property PersonalHomePage As String
        Public ReadOnly Property PrimaryFax As String
        Public ReadOnly Property Profession As String
        Public ReadOnly Property RadioPhone As String
        Public ReadOnly Property SpouseName As String
        Public ReadOnly Property Surname As String
        Public ReadOnly Property Telex As String
        Public ReadOnly Property Title As String
        Public ReadOnly Property TtyTddPhone As String
        Public ReadOnly Property WeddingAnniversary As Date?
        'Journal
        Public ReadOnly Property JournalStartTime As Date?
        Public ReadOnly Property JournalEndTime As Date?
        Public ReadOnly Property JournalDuration As Integer
        Public ReadOnly Property JournalType As String
        Public ReadOnly Property JournalTypeDescription As String
        'E-mail
        Public ReadOnly Property ClientSubmitTime As Date?
        Public ReadOnly Property ReceivedByName As String
        Public ReadOnly Property ReceivedByEmailAddress As String
        Public ReadOnly Property DisplayBcc As String
        Public ReadOnly Property DisplayCc As String
        Public ReadOnly Property SenderEmailAddress As String
        Public ReadOnly Property SentRepresentingName As String
        Public ReadOnly Property BillingInformation As String
        Public ReadOnly Property DeliveryReportRequested As Boolean
        Public ReadOnly Property Gender As Integer
        Public ReadOnly Property InReplyTo As String
        Public ReadOnly Property InternetCodePage As Integer
        Public ReadOnly Property InternetMessageId As String
        Public ReadOnly Property InternetReferences As String
        Public ReadOnly Property IsHidden As Boolean
        Public ReadOnly Property IsPrivate As Boolean
        Public ReadOnly Property IsReadOnly As Boolean
        Public ReadOnly Property IsSystem As Boolean
        Public ReadOnly Property LastVerbExecutionTime As Date?
        Public ReadOnly Property OriginalDisplayTo As String
        Public ReadOnly Property ProviderSubmitTime As Date?
        Public ReadOnly Property ReadReceiptEntryId As Byte()
        Public ReadOnly Property ReadReceiptRequested As Boolean
        Public ReadOnly Property ReadReceiptSearchKey As Byte()
        Public ReadOnly Property ReceivedByAddressType As String
        Public ReadOnly Property ReceivedByEntryId As Byte()
        Public ReadOnly Property ReceivedBySearchKey As Byte()
        Public ReadOnly Property ReceivedRepresentingAddressType As String
        Public ReadOnly Property ReceivedRepresentingEmailAddress As String
        Public ReadOnly Property ReceivedRepresentingEntryId As Byte()
        Public ReadOnly Property ReceivedRepresentingName As String
        Public ReadOnly Property ReceivedRepresentingSearchKey As Byte()
        Public ReadOnly Property ReplyTo As String
        Public ReadOnly Property ReportText As String
        Public ReadOnly Property ReportTime As Date?
        Public ReadOnly Property SenderAddressType As String
        Public ReadOnly Property SentRepresentingAddressType As String
        Public ReadOnly Property SentRepresentingEmailAddress As String
        Public ReadOnly Property Size As Integer
        Public ReadOnly Property SubjectPrefix As String
        'Note
        Public ReadOnly Property NoteHeight As Integer
        Public ReadOnly Property NoteLeft As Integer
        Public ReadOnly Property NoteTop As Integer
        Public ReadOnly Property NoteWidth As Integer
        Public ReadOnly Property NoteColor As Integer
        'Task
        Public ReadOnly Property ActualWork As Integer
        Public ReadOnly Property DateCompleted As Date?
        Public ReadOnly Property Delegator As String
        Public ReadOnly Property IsAllDayEvent As Boolean
        Public ReadOnly Property IsComplete As Boolean
        Public ReadOnly Property IsRecurring As Boolean
        Public ReadOnly Property IsTeamTask As Boolean
        Public ReadOnly Property Owner As String
        Public ReadOnly Property PercentComplete As Integer
        Public ReadOnly Property TaskDelegationState As Integer
        Public ReadOnly Property TaskDueDate As Date?
        Public ReadOnly Property TaskOwnership As Integer
        Public ReadOnly Property TaskStartDate As Date?
        Public ReadOnly Property TaskStatus As Integer
        Public ReadOnly Property TotalWork As Integer
        'Body
        Public ReadOnly Property Body As String
        Public ReadOnly Property BodyHtmlText As String
        Public ReadOnly Property TransportMessageHeaders As String

        ''' <summary>Reads the .msg file at path; throws when the file is not an Outlook message.</summary>
        Public Sub New(ByVal path As String)
            Using m As New Storage.Message(path, IO.FileAccess.Read)
                MessageClass = Str(m, "001A")
                If String.IsNullOrEmpty(MessageClass) Then Throw New IO.InvalidDataException("Not an Outlook message: " & path)
                Subject = m.Subject
                Keywords = Lst(m.GetNamedMapiProperty("Keywords"))
                DisplayTo = Str(m, "0E04")
                MessageDeliveryTime = Dt(m.ReceivedOn)

                SenderName = m.Sender?.DisplayName
                Categories = Lst(m.Categories)
                Companies = Lst(m.GetMapiProperty("8539"))
                ContactNames = Lst(m.GetMapiProperty("853A"))
                ConversationTopic = m.ConversationTopic
                CreatorName = Str(m, "3FF8")
                DisableFullFidelity = Bool(m, "10F2")
                FlagDueBy = Dt(m.GetMapiProperty("0030"))
                FlagIcon = Code(m.GetMapiProperty("1095"), 0, 0, 1, 2, 3, 4, 5, 6)
                FlagStatus = Code(m.GetMapiProperty("1090"), 2, 2, 0, 1)
                LastModifierName = m.LastModifierName
                MessageCodePage = Num(m, "3FFD")
                Mileage = Str(m, "8534")
                NormalizedSubject = m.SubjectNormalized
                OutlookVersion = Str(m, "8554")
                Priority = Code(m.Importance, 3, 0, 1, 2)
                ReminderOverrideDefault = Bool(m, "851C")
                ReminderPlaySound = Bool(m, "851E")
                ReminderSoundFile = Str(m, "851F")
                ReminderMinutesBeforeStart = Num(m, "8501")
                IsReminderSet = Bool(m, "8503")
                ReminderTime = Dt(m.GetMapiProperty("8502"))
                Sensitivity = Code(m.GetMapiProperty("0036"), 3, 3, 0, 1, 2)
                For Each a As Storage In m.Attachments
                    Attachments.Add(New Attachment(a))
                Next
                For Each r In m.Recipients
                    Recipients.Add(New Recipient(r.DisplayName, r.Email))
                Next

                AppointmentStartTime = Dt(m.Appointment?.Start)
                AppointmentEndTime = Dt(m.Appointment?.End)
                AppointmentMessageClass = Str(m, "24")
                BusyStatus = Code(m.GetMapiProperty("8205"), 4, 0, 1, 2, 3)
                Duration = Num(m, "8213")
                Label = Num(m, "8214")
                Location = m.Appointment?.Location
                MeetingStatus = Code(m.GetMapiProperty("8217"), 5, 0, 1, 5, 2, 5, 4, 5, 3)
                RecurrencePatternDescription = m.Appointment?.RecurrencePattern
                ResponseStatus = Code(m.GetMapiProperty("8218"), 5, 5, 0, 1, 2, 3, 4)
                TimeZone = Str(m, "8234")

                FileAs = Str(m, "8005")
                PrimaryPhone = m.Contact?.PrimaryTelephoneNumber
                SelectedMailingAddress = Code(m.GetMapiProperty("8022"), 3, 3, 1, 0, 2)
                BusinessAddressStreet = m.Contact?.BusinessAddressStreet
                BusinessAddressCity = m.Contact?.BusinessAddressCity
                BusinessAddressState = m.Contact?.BusinessAddressState
                BusinessAddressPostalCode = m.Contact?.BusinessAddressPostalCode
                BusinessAddressCountry = m.Contact?.BusinessAddressCountry
                BusinessAddressPostOfficeBox = Str(m, "3A2B")
                BusinessPhone = m.Contact?.BusinessTelephoneNumber
                BusinessPhone2 = m.Contact?.BusinessTelephoneNumber2
                HomeAddressStreet = m.Contact?.HomeAddressStreet
                HomeAddressCity = m.Contact?.HomeAddressCity
                HomeAddressState = m.Contact?.HomeAddressState
                HomeAddressPostalCode = m.Contact?.HomeAddressPostalCode
                HomeAddressCountry = m.Contact?.HomeAddressCountry
                HomeAddressPostOfficeBox = Str(m, "3A5E")
                HomeFax = m.Contact?.HomeFaxNumber
                HomePhone = m.Contact?.HomeTelephoneNumber
                HomePhone2 = m.Contact?.HomeTelephoneNumber2
                OtherAddressStreet = m.Contact?.OtherAddressStreet
                OtherAddressCity = m.Contact?.OtherAddressCity
                OtherAddressState = m.Contact?.OtherAddressState
                OtherAddressPostalCode = m.Contact?.OtherAddressPostalCode
                OtherAddressCountry = m.Contact?.OtherAddressCountry
                OtherPhone = m.Contact?.OtherTelephoneNumber
                Email1Address = m.Contact?.Email1EmailAddress
                Email1DisplayAs = m.Contact?.Email1DisplayName
                Email1DisplayName = Str(m, "8084")
                Email1Type = Str(m, "8082")
                Email2Address = m.Contact?.Email2EmailAddress
                Email2DisplayAs = m.Contact?.Email2DisplayName
                Email2DisplayName = Str(m, "8094")
                Email2Type = Str(m, "8092")
                Email3Address = m.Contact?.Email3EmailAddress
                Email3DisplayAs = m.Contact?.Email3DisplayName
                Email3DisplayName = Str(m, "80A4")
                Email3Type = Str(m, "80A2")
                AssistentName = m.Contact?.AssistantName
                AssistentPhone = m.Contact?.AssistantTelephoneNumber
                Birthday = Dt(m.Contact?.Birthday)
                BusinessFax = m.Contact?.BusinessFaxNumber
                BusinessHomePage = m.Contact?.BusinessHomePage
                CallbackPhone = m.Contact?.CallbackTelephoneNumber
                CarPhone = m.Contact?.CarTelephoneNumber
                CellularPhone = m.Contact?.CellularTelephoneNumber
                ChildrenNames = Lst(m.GetMapiProperty("3A58"))
                CompanyMainPhone = m.Contact?.CompanyMainTelephoneNumber
                CompanyName = m.Contact?.Company
                ComputerNetworkName = Str(m, "3A49")
                ContactHasPicture = Bool(m, "8015")
                CustomerId = Str(m, "3A4A")
                DepartmentName = m.Contact?.Department
                DisplayName = m.Contact?.DisplayName
                DisplayNamePrefix = m.Contact?.Prefix
                FtpSite = Str(m, "3A4C")
                Generation = m.Contact?.Generation
                GivenName = m.Contact?.GivenName
                GovernmentId = Str(m, "3A07")
                Hobbies = Str(m, "3A43")
                Initials = m.Contact?.Initials
                InstantMessengerAddress = m.Contact?.InstantMessagingAddress
                InternetFreeBusyAddress = Str(m, "80D8")
                Isdn = m.Contact?.ISDNNumber
                ManagerName = Str(m, "3A4E")
                MiddleName = m.Contact?.MiddleName
                Nickname = Str(m, "3A4F")
                OfficeLocation = Str(m, "3A19")
                Pager = m.Contact?.BeeperTelephoneNumber
                PersonalHomePage = Str(m, "3A50")
                PrimaryFax = m.Contact?.PrimaryFaxNumber
                Profession = m.Contact?.Profession
                RadioPhone = m.Contact?.RadioTelephoneNumber
                SpouseName = m.Contact?.SpouseName
                Surname = m.Contact?.SurName
                Telex = m.Contact?.TelexNumber
                Title = m.Contact?.Function
                TtyTddPhone = m.Contact?.TextTelephone
                WeddingAnniversary = Dt(m.Contact?.WeddingAnniversary)

                JournalStartTime = Dt(m.Log?.Start)
                JournalEndTime = Dt(m.Log?.End)
                JournalDuration = CInt(If(m.Log?.Duration, 0))
                JournalType = m.Log?.Type
                JournalTypeDescription = m.Log?.TypeDescription

                ClientSubmitTime = Dt(m.SentOn)
                ReceivedByName = m.ReceivedBy?.DisplayName
                ReceivedByEmailAddress = m.ReceivedBy?.Email
                DisplayBcc = Str(m, "0E02")
                DisplayCc = Str(m, "0E03")
                SenderEmailAddress = m.Sender?.Email
                SentRepresentingName = m.SenderRepresenting?.DisplayName
                BillingInformation = Str(m, "8535")
                DeliveryReportRequested = Bool(m, "0023")
                Gender = Code(m.GetMapiProperty("3A4D"), 2, 2, 0, 1)
                InReplyTo = Str(m, "1042")
                InternetCodePage = Num(m, "3FDE")
                InternetMessageId = m.Id
                InternetReferences = Str(m, "1039")
                IsHidden = Bool(m, "10F4")
                IsPrivate = Bool(m, "8506")
                IsReadOnly = Bool(m, "10F6")
                IsSystem = Bool(m, "10F5")
                LastVerbExecutionTime = Dt(m.GetMapiProperty("1082"))
                OriginalDisplayTo = Str(m, "0074")
                ProviderSubmitTime = Dt(m.GetMapiProperty("0048"))
                ReadReceiptEntryId = Bin(m, "0046")
                ReadReceiptRequested = Bool(m, "0029")
                ReadReceiptSearchKey = Bin(m, "0053")
                ReceivedByAddressType = m.ReceivedBy?.AddressType
                ReceivedByEntryId = Bin(m, "003F")
                ReceivedBySearchKey = Bin(m, "0051")
                ReceivedRepresentingAddressType = Str(m, "0077")
                ReceivedRepresentingEmailAddress = Str(m, "0078")
                ReceivedRepresentingEntryId = Bin(m, "0043")
                ReceivedRepresentingName = Str(m, "0044")
                ReceivedRepresentingSearchKey = Bin(m, "0052")
                ReplyTo = Str(m, "0050")
                ReportText = Str(m, "1001")
                ReportTime = Dt(m.GetMapiProperty("0032"))
                SenderAddressType = Str(m, "0C1E")
                SentRepresentingAddressType = m.SenderRepresenting?.AddressType
                SentRepresentingEmailAddress = m.SenderRepresenting?.Email
                Size = If(m.Size, 0)
                SubjectPrefix = m.SubjectPrefix

                NoteHeight = Num(m, "8B03")
                NoteLeft = Num(m, "8B04")
                NoteTop = Num(m, "8B05")
                NoteWidth = Num(m, "8B02")
                NoteColor = Code(m.GetMapiProperty("8B00"), 5, 0, 1, 2, 3, 4)

                ActualWork = CInt(If(m.Task?.ActualEffort?.TotalMinutes, 0))
                DateCompleted = Dt(m.Task?.CompleteTime)
                Delegator = Str(m, "8121")
                IsAllDayEvent = Bool(m, "8215")
                IsComplete = If(m.Task?.Complete, False)
                IsRecurring = Bool(m, "8126")
                IsTeamTask = Bool(m, "8103")
                Owner = m.Task?.Owner
                PercentComplete = CInt(If(m.Task?.PercentageComplete, 0) * 100)
                TaskDelegationState = Code(m.GetMapiProperty("8113"), 5, 0, 1, 2, 3, 4)
                TaskDueDate = Dt(m.Task?.DueDate)
                TaskOwnership = Code(m.GetMapiProperty("8129"), 3, 0, 1, 2)
                TaskStartDate = Dt(m.Task?.StartDate)
                TaskStatus = Code(m.GetMapiProperty("8101"), 5, 0, 1, 2, 3, 4)
                TotalWork = CInt(If(m.Task?.EstimatedEffort?.TotalMinutes, 0))

                Body = m.BodyText
                BodyHtmlText = m.BodyHtml
                TransportMessageHeaders = m.TransportMessageHeaders
            End Using
        End Sub

        Friend Shared Function Str(ByVal s As Storage, ByVal id As String) As String
            Return TryCast(s.GetMapiProperty(id), String)
        End Function

        Friend Shared Function Num(ByVal s As Storage, ByVal id As String) As Integer
            Return CInt(If(s.GetMapiProperty(id), 0))
        End Function

        Friend Shared Function Bool(ByVal s As Storage, ByVal id As String) As Boolean
            Return CBool(If(s.GetMapiProperty(id), False))
        End Function

        Private Shared Function Bin(ByVal s As Storage, ByVal id As String) As Byte()
            Return TryCast(s.GetMapiProperty(id), Byte())
        End Function

        ''' <summary>A MsgReader date (DateTimeOffset) as local time, Nothing when there is none.</summary>
        Friend Shared Function Dt(ByVal value As Object) As Date?
            If value Is Nothing Then Return Nothing
            Return CType(value, DateTimeOffset).LocalDateTime
        End Function

        Private Shared Function Lst(ByVal value As Object) As List(Of String)
            If value Is Nothing Then Return Nothing
            If TypeOf value Is String Then Return New List(Of String) From {CStr(value)}
            Return New List(Of String)(CType(value, IEnumerable(Of String)))
        End Function

        ''' <summary>The code that stands for a stored value: codes(value), or blank when the value is missing
        ''' or has no code.</summary>
        Private Shared Function Code(ByVal value As Object, ByVal blank As Integer, ByVal ParamArray codes() As Integer) As Integer
            If value Is Nothing OrElse CInt(value) < 0 OrElse CInt(value) >= codes.Length Then Return blank
            Return codes(CInt(value))
        End Function
    End Class

    Public Class Attachment
        Public ReadOnly Property LongFileName As String
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property FileName As String
        Public ReadOnly Property IsHidden As Boolean
        Public ReadOnly Property Size As Integer
        Public ReadOnly Property CreationTime As Date

        ''' <summary>An attached file, or an attached message (named by MsgReader after its subject).</summary>
        Friend Sub New(ByVal a As Storage)
            LongFileName = Message.Str(a, "3707")
            DisplayName = If(TryCast(a, Storage.Message)?.FileName, Message.Str(a, "3001"))
            FileName = Message.Str(a, "3704")
            IsHidden = Message.Bool(a, "7FFE")
            Size = Message.Num(a, "0E20")
            CreationTime = Message.Dt(a.GetMapiProperty("3007")).GetValueOrDefault()
        End Sub
    End Class

    Public Class Recipient
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property SmtpAddress As String

        Friend Sub New(ByVal displayName As String, ByVal smtpAddress As String)
            Me.DisplayName = displayName
            Me.SmtpAddress = smtpAddress
        End Sub
    End Class

End Namespace
