' Reads one message file, named by strCurrentFile, and copies its properties into row intAddNum of
' the ToAddMetadataString grid. The grid's columns are laid out in groups. Each group starts at a
' class-level offset such as startOutlook, startCalendar or startTask, and an offset of 0 switches
' that group off. GetMetaDataCommunication first fills the Outlook and Communication groups for
' any message. It then reads back the message class it stored and runs each type-specific group
' for that group's own class and for any class not named in its exclusion list. Enum, flag and
' date properties go through helpers such as ConvertDate, strBoolean and strPriority before they
' are stored.
Imports ZenmeZo.My.Resources
Partial Public Class Engine

    'Communication
    Sub GetMetaDataCommunication()
        ' The message is opened before On Error Resume Next. If the Message constructor cannot
        ' read the file, the error goes to the caller and no cell of this row is written.
        Dim oMessage As New Independentsoft.Msg.Message(strCurrentFile)
        ' From here on, any property read, conversion or helper call that throws is skipped and
        ' the next statement runs. The target cell keeps whatever it held before, so one
        ' unreadable property does not stop the rest of the row.
        On Error Resume Next
        'Outlook
        If startOutlook <> 0 Then
            ' Every Select Case further down reads back the message class stored here and compares
            ' it by exact string match. A class such as IPM.Note.SMIME matches none of the listed
            ' names, so it falls into Case Else in each of them.
            ToAddMetadataString(intAddNum, startOutlook + 0) = oMessage.MessageClass
            ToAddMetadataString(intAddNum, startOutlook + 1) = oMessage.Subject
            ' Keywords is handed to AddValueAsObject together with the target cell instead of
            ' being assigned directly. Categories, Companies, ContactNames, ChildrenNames and the
            ' entry-id and search-key properties are handled the same way.
            AddValueAsObject(ToAddMetadataString(intAddNum, startOutlook + 2), oMessage.Keywords)
            ToAddMetadataString(intAddNum, startOutlook + 3) = oMessage.DisplayTo
            ToAddMetadataString(intAddNum, startOutlook + 4) = ConvertDate(oMessage.MessageDeliveryTime)
        End If
        'Communication
        If startCommunication <> 0 Then
            ' In this run, columns +10 and +11 are skipped. They are filled after +24 from the
            ' attachment collection.
            ToAddMetadataString(intAddNum, startCommunication + 0) = oMessage.SenderName
            AddValueAsObject(ToAddMetadataString(intAddNum, startCommunication + 1), oMessage.Categories)
            AddValueAsObject(ToAddMetadataString(intAddNum, startCommunication + 2), oMessage.Companies)
            AddValueAsObject(ToAddMetadataString(intAddNum, startCommunication + 3), oMessage.ContactNames)
            ToAddMetadataString(intAddNum, startCommunication + 4) = oMessage.ConversationTopic
            ToAddMetadataString(intAddNum, startCommunication + 5) = oMessage.CreatorName
            ToAddMetadataString(intAddNum, startCommunication + 6) = oMessage.DisableFullFidelity
            ToAddMetadataString(intAddNum, startCommunication + 7) = ConvertDate(oMessage.FlagDueBy)
            ' FlagIcon, FlagStatus and the other enum-like properties below are turned into text
            ' by the matching str helper before storing. Dates such as FlagDueBy go through
            ' ConvertDate.
            ToAddMetadataString(intAddNum, startCommunication + 8) = strFlagIcon(oMessage.FlagIcon)
            ToAddMetadataString(intAddNum, startCommunication + 9) = strFlagStatus(oMessage.FlagStatus)

            ToAddMetadataString(intAddNum, startCommunication + 12) = oMessage.LastModifierName
            ToAddMetadataString(intAddNum, startCommunication + 13) = oMessage.MessageCodePage
            ToAddMetadataString(intAddNum, startCommunication + 14) = oMessage.Mileage
            ToAddMetadataString(intAddNum, startCommunication + 15) = oMessage.NormalizedSubject
            ToAddMetadataString(intAddNum, startCommunication + 16) = oMessage.OutlookVersion
            ToAddMetadataString(intAddNum, startCommunication + 17) = strPriority(oMessage.Priority)
            ' The reminder flags are passed through strBoolean. ReminderSoundFile and
            ' ReminderMinutesBeforeStart are stored as the message returns them.
            ToAddMetadataString(intAddNum, startCommunication + 18) = strBoolean(oMessage.ReminderOverrideDefault)
            ToAddMetadataString(intAddNum, startCommunication + 19) = strBoolean(oMessage.ReminderPlaySound)
            ToAddMetadataString(intAddNum, startCommunication + 20) = oMessage.ReminderSoundFile
            ToAddMetadataString(intAddNum, startCommunication + 21) = oMessage.ReminderMinutesBeforeStart
            ToAddMetadataString(intAddNum, startCommunication + 22) = strBoolean(oMessage.IsReminderSet)
            ToAddMetadataString(intAddNum, startCommunication + 23) = ConvertDate(oMessage.ReminderTime)
            ToAddMetadataString(intAddNum, startCommunication + 24) = strSensitivity(oMessage.Sensitivity)
            ' The attachment count goes to +10. The next line compares that stored cell with 0, so
            ' the name list is built only when there is at least one attachment. With none, +11 is
            ' not touched and keeps its earlier value.
            ToAddMetadataString(intAddNum, startCommunication + 10) = oMessage.Attachments.Count
            If ToAddMetadataString(intAddNum, startCommunication + 10) > 0 Then
                ' The cell is cleared so this row's list is built from scratch by appending. The
                ' "; " separator is added in front of every entry except the first.
                ToAddMetadataString(intAddNum, startCommunication + 11) = ""
                For Each item In oMessage.Attachments
                    If ToAddMetadataString(intAddNum, startCommunication + 11) <> "" Then ToAddMetadataString(intAddNum, startCommunication + 11) &= "; "
                    ' The name falls back from the long file name to the display name and then to
                    ' the short file name. It becomes FP.NONAME when all three are empty.
                    strTemp = item.longfilename
                    If strTemp = "" Then
                        strTemp = item.displayname
                        If strTemp = "" Then
                            strTemp = item.filename
                        End If
                    End If
                    If strTemp = "" Then strTemp = FP.NONAME
                    ' Details go inside parentheses. Each Right(strTemp, 1) check adds " - " only
                    ' when something already follows the "(", so the first detail never gets a
                    ' leading dash.
                    strTemp &= " ("
                    ' A hidden attachment puts FP.HIDDEN first inside the parentheses, so any size
                    ' or time after it gets the " - " separator.
                    If item.IsHidden Then strTemp &= FP.HIDDEN
                    ' A size of 0 is left out entirely rather than written as 0.
                    If item.Size <> 0 Then
                        If Right(strTemp, 1) <> "(" Then strTemp &= " - "
                        ' Take a visible attachment named a.pdf, 12345 bytes long, whose
                        ' CreationTime is "00:00:00". Its entry becomes "a.pdf (12,345 " followed
                        ' by FP.bytes and ") ". With no size and that same time, it is just "a.pdf
                        ' () ".
                        strTemp &= Format(item.Size, "#,##0") & " " & FP.bytes
                    End If

                    ' CreationTime is compared with the text "00:00:00" and skipped when it
                    ' matches. Any other value is appended as it converts to text.
                    If item.CreationTime <> "00:00:00" Then
                        If Right(strTemp, 1) <> "(" Then strTemp &= " - "
                        strTemp &= item.CreationTime
                    End If

                    strTemp &= ") "
                    ' Each entry ends in ") " and the next one is joined with "; ". Two entries
                    ' therefore read like "a.pdf (…) ; b.txt (…) ".
                    ToAddMetadataString(intAddNum, startCommunication + 11) &= strTemp
                Next
            End If
        End If

        '----------------------------------------- IPM.....
        Select Case ToAddMetadataString(intAddNum, startOutlook + 0)
            Case "IPM.Appointment", "IPM.Contact", "IPM.Activity", "IPM.Appointment", "IPM.Note", "IPM.Post", "IPM.StickyNote", "IPM.Task"
        End Select

        'Appointment
        Select Case ToAddMetadataString(intAddNum, startOutlook + 0)
            ' The Calendar group's list names the classes to skip. The group runs for
            ' IPM.Appointment and for every class not listed, including an empty class cell.
            Case "IPM.Contact", "IPM.Activity", "IPM.Note", "IPM.Post", "IPM.StickyNote", "IPM.Task"
            Case Else
                If startCalendar <> 0 Then
                    ToAddMetadataString(intAddNum, startCalendar + 0) = ConvertDate(oMessage.AppointmentStartTime)
                    ToAddMetadataString(intAddNum, startCalendar + 1) = ConvertDate(oMessage.AppointmentEndTime)
                    ToAddMetadataString(intAddNum, startCalendar + 2) = oMessage.AppointmentMessageClass
                    ToAddMetadataString(intAddNum, startCalendar + 3) = strBusyStatus(oMessage.BusyStatus)
                    ' Duration is divided by 24 and then by 60, that is by 1440. A value of 90
                    ' becomes 0.0625, which is the share of one day when the value counts minutes.
                    ToAddMetadataString(intAddNum, startCalendar + 4) = oMessage.Duration / 24 / 60
                    ToAddMetadataString(intAddNum, startCalendar + 5) = oMessage.Label
                    ToAddMetadataString(intAddNum, startCalendar + 6) = oMessage.Location
                    ToAddMetadataString(intAddNum, startCalendar + 7) = strMeetingStatus(oMessage.MeetingStatus)
                    ToAddMetadataString(intAddNum, startCalendar + 8) = oMessage.RecurrencePatternDescription
                    ToAddMetadataString(intAddNum, startCalendar + 9) = strResponseStatus(oMessage.ResponseStatus)
                    ToAddMetadataString(intAddNum, startCalendar + 10) = oMessage.TimeZone

                End If
        End Select
        Select Case ToAddMetadataString(intAddNum, startOutlook + 0)
            ' Both contact groups run for IPM.Contact and for every class missing from this list.
            Case "IPM.Appointment", "IPM.Activity", "IPM.Appointment", "IPM.Note", "IPM.Post", "IPM.StickyNote", "IPM.Task"
            Case Else
                'Contact
                If startContactCommon <> 0 Then
                    ' FileAs, the phone numbers, the three address blocks and the three e-mail
                    ' slots are stored exactly as the message returns them. Only
                    ' SelectedMailingAddress is mapped to text.
                    ToAddMetadataString(intAddNum, startContactCommon + 0) = oMessage.FileAs
                    ToAddMetadataString(intAddNum, startContactCommon + 1) = oMessage.PrimaryPhone
                    ToAddMetadataString(intAddNum, startContactCommon + 2) = strSelectedMailingAddress(oMessage.SelectedMailingAddress)
                    ToAddMetadataString(intAddNum, startContactCommon + 3) = oMessage.BusinessAddressStreet
                    ToAddMetadataString(intAddNum, startContactCommon + 4) = oMessage.BusinessAddressCity
                    ToAddMetadataString(intAddNum, startContactCommon + 5) = oMessage.BusinessAddressState
                    ToAddMetadataString(intAddNum, startContactCommon + 6) = oMessage.BusinessAddressPostalCode
                    ToAddMetadataString(intAddNum, startContactCommon + 7) = oMessage.BusinessAddressCountry
                    ToAddMetadataString(intAddNum, startContactCommon + 8) = oMessage.BusinessAddressPostOfficeBox
                    ToAddMetadataString(intAddNum, startContactCommon + 9) = oMessage.BusinessPhone
                    ToAddMetadataString(intAddNum, startContactCommon + 10) = oMessage.BusinessPhone2
                    ToAddMetadataString(intAddNum, startContactCommon + 11) = oMessage.HomeAddressStreet
                    ToAddMetadataString(intAddNum, startContactCommon + 12) = oMessage.HomeAddressCity
                    ToAddMetadataString(intAddNum, startContactCommon + 13) = oMessage.HomeAddressState
                    ToAddMetadataString(intAddNum, startContactCommon + 14) = oMessage.HomeAddressPostalCode
                    ToAddMetadataString(intAddNum, startContactCommon + 15) = oMessage.HomeAddressCountry
                    ToAddMetadataString(intAddNum, startContactCommon + 16) = oMessage.HomeAddressPostOfficeBox
                    ToAddMetadataString(intAddNum, startContactCommon + 17) = oMessage.HomeFax
                    ToAddMetadataString(intAddNum, startContactCommon + 18) = oMessage.HomePhone
                    ToAddMetadataString(intAddNum, startContactCommon + 19) = oMessage.HomePhone2
                    ToAddMetadataString(intAddNum, startContactCommon + 20) = oMessage.OtherAddressStreet
                    ToAddMetadataString(intAddNum, startContactCommon + 21) = oMessage.OtherAddressCity
                    ToAddMetadataString(intAddNum, startContactCommon + 22) = oMessage.OtherAddressState
                    ToAddMetadataString(intAddNum, startContactCommon + 23) = oMessage.OtherAddressPostalCode
                    ToAddMetadataString(intAddNum, startContactCommon + 24) = oMessage.OtherAddressCountry
                    ToAddMetadataString(intAddNum, startContactCommon + 25) = oMessage.OtherPhone
                    ToAddMetadataString(intAddNum, startContactCommon + 26) = oMessage.Email1Address
                    ToAddMetadataString(intAddNum, startContactCommon + 27) = oMessage.Email1DisplayAs
                    ToAddMetadataString(intAddNum, startContactCommon + 28) = oMessage.Email1DisplayName
                    ToAddMetadataString(intAddNum, startContactCommon + 29) = oMessage.Email1Type
                    ToAddMetadataString(intAddNum, startContactCommon + 30) = oMessage.Email2Address
                    ToAddMetadataString(intAddNum, startContactCommon + 31) = oMessage.Email2DisplayAs
                    ToAddMetadataString(intAddNum, startContactCommon + 32) = oMessage.Email2DisplayName
                    ToAddMetadataString(intAddNum, startContactCommon + 33) = oMessage.Email2Type
                    ToAddMetadataString(intAddNum, startContactCommon + 34) = oMessage.Email3Address
                    ToAddMetadataString(intAddNum, startContactCommon + 35) = oMessage.Email3DisplayAs
                    ToAddMetadataString(intAddNum, startContactCommon + 36) = oMessage.Email3DisplayName
                    ToAddMetadataString(intAddNum, startContactCommon + 37) = oMessage.Email3Type

                End If
                ' The less-common contact group is gated by its own offset, separately from the
                ' common one, so either group can be filled alone.
                If startContactLessCommon <> 0 Then
                    'Contact
                    ToAddMetadataString(intAddNum, startContactLessCommon + 0) = oMessage.AssistentName
                    ToAddMetadataString(intAddNum, startContactLessCommon + 1) = oMessage.AssistentPhone
                    ' Birthday and WeddingAnniversary are assigned directly, without ConvertDate,
                    ' unlike the other dates in this method.
                    ToAddMetadataString(intAddNum, startContactLessCommon + 2) = oMessage.Birthday
                    ToAddMetadataString(intAddNum, startContactLessCommon + 3) = oMessage.BusinessFax
                    ToAddMetadataString(intAddNum, startContactLessCommon + 4) = oMessage.BusinessHomePage
                    ToAddMetadataString(intAddNum, startContactLessCommon + 5) = oMessage.CallbackPhone
                    ToAddMetadataString(intAddNum, startContactLessCommon + 6) = oMessage.CarPhone
                    ToAddMetadataString(intAddNum, startContactLessCommon + 7) = oMessage.CellularPhone
                    AddValueAsObject(ToAddMetadataString(intAddNum, startContactLessCommon + 8), oMessage.ChildrenNames)
                    ToAddMetadataString(intAddNum, startContactLessCommon + 9) = oMessage.CompanyMainPhone
                    ToAddMetadataString(intAddNum, startContactLessCommon + 10) = oMessage.CompanyName
                    ToAddMetadataString(intAddNum, startContactLessCommon + 11) = oMessage.ComputerNetworkName
                    ' ContactHasPicture is the only flag in this group passed through strBoolean.
                    ToAddMetadataString(intAddNum, startContactLessCommon + 12) = strBoolean(oMessage.ContactHasPicture)
                    ToAddMetadataString(intAddNum, startContactLessCommon + 13) = oMessage.CustomerId
                    ToAddMetadataString(intAddNum, startContactLessCommon + 14) = oMessage.DepartmentName
                    ToAddMetadataString(intAddNum, startContactLessCommon + 15) = oMessage.DisplayName
                    ToAddMetadataString(intAddNum, startContactLessCommon + 16) = oMessage.DisplayNamePrefix
                    ToAddMetadataString(intAddNum, startContactLessCommon + 17) = oMessage.FtpSite
                    ToAddMetadataString(intAddNum, startContactLessCommon + 18) = oMessage.Generation
                    ToAddMetadataString(intAddNum, startContactLessCommon + 19) = oMessage.GivenName
                    ToAddMetadataString(intAddNum, startContactLessCommon + 20) = oMessage.GovernmentId
                    ToAddMetadataString(intAddNum, startContactLessCommon + 21) = oMessage.Hobbies
                    ToAddMetadataString(intAddNum, startContactLessCommon + 22) = oMessage.Initials
                    ToAddMetadataString(intAddNum, startContactLessCommon + 23) = oMessage.InstantMessengerAddress
                    ToAddMetadataString(intAddNum, startContactLessCommon + 24) = oMessage.InternetFreeBusyAddress
                    ToAddMetadataString(intAddNum, startContactLessCommon + 25) = oMessage.Isdn
                    ToAddMetadataString(intAddNum, startContactLessCommon + 26) = oMessage.ManagerName
                    ToAddMetadataString(intAddNum, startContactLessCommon + 27) = oMessage.MiddleName
                    ToAddMetadataString(intAddNum, startContactLessCommon + 28) = oMessage.Nickname
                    ToAddMetadataString(intAddNum, startContactLessCommon + 29) = oMessage.OfficeLocation
                    ToAddMetadataString(intAddNum, startContactLessCommon + 30) = oMessage.Pager
                    ToAddMetadataString(intAddNum, startContactLessCommon + 31) = oMessage.PersonalHomePage
                    ToAddMetadataString(intAddNum, startContactLessCommon + 32) = oMessage.PrimaryFax
                    ToAddMetadataString(intAddNum, startContactLessCommon + 33) = oMessage.Profession
                    ToAddMetadataString(intAddNum, startContactLessCommon + 34) = oMessage.RadioPhone
                    ToAddMetadataString(intAddNum, startContactLessCommon + 35) = oMessage.SpouseName
                    ToAddMetadataString(intAddNum, startContactLessCommon + 36) = oMessage.Surname
                    ToAddMetadataString(intAddNum, startContactLessCommon + 37) = oMessage.Telex
                    ToAddMetadataString(intAddNum, startContactLessCommon + 38) = oMessage.Title
                    ToAddMetadataString(intAddNum, startContactLessCommon + 39) = oMessage.TtyTddPhone
                    ToAddMetadataString(intAddNum, startContactLessCommon + 40) = oMessage.WeddingAnniversary
                End If
        End Select

        Select Case ToAddMetadataString(intAddNum, startOutlook + 0)
            ' The Journal group runs for IPM.Activity and for any class not in this list.
            Case "IPM.Appointment", "IPM.Contact", "IPM.Appointment", "IPM.Note", "IPM.Post", "IPM.StickyNote", "IPM.Task"
            Case Else
                'Journal
                If startJournal <> 0 Then
                    ToAddMetadataString(intAddNum, startJournal + 0) = ConvertDate(oMessage.JournalStartTime)
                    ToAddMetadataString(intAddNum, startJournal + 1) = ConvertDate(oMessage.JournalEndTime)
                    ' The same division by 1440 is applied as for the calendar Duration, so 60
                    ' becomes about 0.0417.
                    ToAddMetadataString(intAddNum, startJournal + 2) = oMessage.JournalDuration / 24 / 60
                    ToAddMetadataString(intAddNum, startJournal + 3) = oMessage.JournalType
                    ToAddMetadataString(intAddNum, startJournal + 4) = oMessage.JournalTypeDescription
                End If
        End Select

        Select Case ToAddMetadataString(intAddNum, startOutlook + 0)
            ' Both e-mail groups run for IPM.Note, IPM.Post and any unlisted class. They are
            ' skipped for appointments, contacts, activities, sticky notes and tasks.
            Case "IPM.Appointment", "IPM.Contact", "IPM.Activity", "IPM.Appointment", "IPM.StickyNote", "IPM.Task"
            Case Else
                'EmailCommon
                If startEmailCommon <> 0 Then
                    ToAddMetadataString(intAddNum, startEmailCommon + 0) = ConvertDate(oMessage.ClientSubmitTime)
                    ToAddMetadataString(intAddNum, startEmailCommon + 1) = oMessage.ReceivedByName
                    ToAddMetadataString(intAddNum, startEmailCommon + 2) = oMessage.ReceivedByEmailAddress
                    ToAddMetadataString(intAddNum, startEmailCommon + 3) = oMessage.DisplayBcc
                    ToAddMetadataString(intAddNum, startEmailCommon + 4) = oMessage.DisplayCc
                    ' Column +5 is skipped here and filled last from ListRecipients, which
                    ' receives the whole message rather than a single property.
                    ToAddMetadataString(intAddNum, startEmailCommon + 6) = oMessage.SenderEmailAddress
                    ToAddMetadataString(intAddNum, startEmailCommon + 7) = oMessage.SentRepresentingName

                    ToAddMetadataString(intAddNum, startEmailCommon + 5) = ListRecipients(oMessage)
                End If

                'EmailLessCommon
                If startEmailLessCommon <> 0 Then
                    ' The EmailLessCommon group has its own offset, so it can be filled without
                    ' the common e-mail group and the other way round.
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 0) = oMessage.BillingInformation
                    ' DeliveryReportRequested and ReadReceiptRequested are assigned directly.
                    ' IsHidden, IsPrivate, IsReadOnly and IsSystem go through strBoolean.
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 1) = oMessage.DeliveryReportRequested
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 2) = strGender(oMessage.Gender)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 3) = oMessage.InReplyTo
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 4) = oMessage.InternetCodePage
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 5) = oMessage.InternetMessageId
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 6) = oMessage.InternetReferences
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 7) = strBoolean(oMessage.IsHidden)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 8) = strBoolean(oMessage.IsPrivate)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 9) = strBoolean(oMessage.IsReadOnly)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 10) = strBoolean(oMessage.IsSystem)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 11) = ConvertDate(oMessage.LastVerbExecutionTime)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 12) = oMessage.OriginalDisplayTo
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 13) = ConvertDate(oMessage.ProviderSubmitTime)
                    ' Entry-id and search-key properties all go through AddValueAsObject. The
                    ' address types and names around them are plain assignments.
                    AddValueAsObject(ToAddMetadataString(intAddNum, startEmailLessCommon + 14), oMessage.ReadReceiptEntryId)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 15) = oMessage.ReadReceiptRequested
                    AddValueAsObject(ToAddMetadataString(intAddNum, startEmailLessCommon + 16), oMessage.ReadReceiptSearchKey)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 17) = oMessage.ReceivedByAddressType
                    AddValueAsObject(ToAddMetadataString(intAddNum, startEmailLessCommon + 18), oMessage.ReceivedByEntryId)
                    AddValueAsObject(ToAddMetadataString(intAddNum, startEmailLessCommon + 19), oMessage.ReceivedBySearchKey)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 20) = oMessage.ReceivedRepresentingAddressType
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 21) = oMessage.ReceivedRepresentingEmailAddress
                    AddValueAsObject(ToAddMetadataString(intAddNum, startEmailLessCommon + 22), oMessage.ReceivedRepresentingEntryId)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 23) = oMessage.ReceivedRepresentingName
                    AddValueAsObject(ToAddMetadataString(intAddNum, startEmailLessCommon + 24), oMessage.ReceivedRepresentingSearchKey)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 25) = oMessage.ReplyTo
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 26) = oMessage.ReportText
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 27) = ConvertDate(oMessage.ReportTime)
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 28) = oMessage.SenderAddressType
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 29) = oMessage.SentRepresentingAddressType
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 30) = oMessage.SentRepresentingEmailAddress
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 31) = oMessage.Size
                    ToAddMetadataString(intAddNum, startEmailLessCommon + 32) = oMessage.SubjectPrefix

                End If
        End Select

        Select Case ToAddMetadataString(intAddNum, startOutlook + 0)
            ' The Note group runs only for IPM.StickyNote and for classes not named here.
            Case "IPM.Appointment", "IPM.Contact", "IPM.Activity", "IPM.Appointment", "IPM.Note", "IPM.Post", "IPM.Task"
            Case Else
                'Note
                If startNote <> 0 Then
                    ' Height, left, top and width are stored as returned. Only NoteColor is mapped
                    ' to text by strNoteColor.
                    ToAddMetadataString(intAddNum, startNote + 0) = oMessage.NoteHeight
                    ToAddMetadataString(intAddNum, startNote + 1) = oMessage.NoteLeft
                    ToAddMetadataString(intAddNum, startNote + 2) = oMessage.NoteTop
                    ToAddMetadataString(intAddNum, startNote + 3) = oMessage.NoteWidth
                    ToAddMetadataString(intAddNum, startNote + 4) = strNoteColor(oMessage.NoteColor)
                End If
        End Select

        Select Case ToAddMetadataString(intAddNum, startOutlook + 0)
            ' The Task group runs for IPM.Task and for any class outside this list.
            Case "IPM.Appointment", "IPM.Contact", "IPM.Activity", "IPM.Appointment", "IPM.Note", "IPM.Post", "IPM.StickyNote"
            Case Else
                'Task
                If startTask <> 0 Then
                    ' ActualWork, PercentComplete, TotalWork and Owner are stored as returned. The
                    ' dates, delegation state, ownership and status are converted by ConvertDate
                    ' and their str helpers.
                    ToAddMetadataString(intAddNum, startTask + 0) = oMessage.ActualWork
                    ToAddMetadataString(intAddNum, startTask + 1) = ConvertDate(oMessage.DateCompleted)
                    ToAddMetadataString(intAddNum, startTask + 2) = strDelegator(oMessage.Delegator)
                    ToAddMetadataString(intAddNum, startTask + 3) = strBoolean(oMessage.IsAllDayEvent)
                    ToAddMetadataString(intAddNum, startTask + 4) = strBoolean(oMessage.IsComplete)
                    ToAddMetadataString(intAddNum, startTask + 5) = strBoolean(oMessage.IsRecurring)
                    ToAddMetadataString(intAddNum, startTask + 6) = strBoolean(oMessage.IsTeamTask)
                    ToAddMetadataString(intAddNum, startTask + 7) = oMessage.Owner
                    ToAddMetadataString(intAddNum, startTask + 8) = oMessage.PercentComplete
                    ToAddMetadataString(intAddNum, startTask + 9) = strTaskDelegationState(oMessage.TaskDelegationState)
                    ToAddMetadataString(intAddNum, startTask + 10) = ConvertDate(oMessage.TaskDueDate)
                    ToAddMetadataString(intAddNum, startTask + 11) = strTaskOwnership(oMessage.TaskOwnership)
                    ToAddMetadataString(intAddNum, startTask + 12) = ConvertDate(oMessage.TaskStartDate)
                    ToAddMetadataString(intAddNum, startTask + 13) = strTaskStatus(oMessage.TaskStatus)
                    ToAddMetadataString(intAddNum, startTask + 14) = oMessage.TotalWork
                End If
        End Select

        ' The body group sits outside every Select Case, so it is filled for any message class
        ' whenever its offset is non-zero.
        If startCommunicationBody <> 0 Then
            ToAddMetadataString(intAddNum, startCommunicationBody + 0) = oMessage.Body
            ' The HTML body and transport headers are read only when EmailLessCommon is true.
            ' Otherwise +1 and +2 keep what they held before this call.
            If EmailLessCommon Then 'In EMail

                ToAddMetadataString(intAddNum, startCommunicationBody + 1) = oMessage.BodyHtmlText
                ToAddMetadataString(intAddNum, startCommunicationBody + 2) = oMessage.TransportMessageHeaders
            End If
        End If
    End Sub

End Class
