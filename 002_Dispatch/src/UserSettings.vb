Imports System.Xml
Imports System.Data.SqlClient
''' <summary>
''' Holds one dispatcher's screen preferences as shared state, so every form in the process sees the
''' same values. Load_User_Settings fills them from the user's XML file, Initilize_Theme fills them
''' from a stock theme file, and Save_User_Settings writes them back. The XML layout is read by
''' position, not by element name. Save_User_Settings, Load_User_Settings and Initilize_Theme must
''' therefore change together whenever an element is added, removed or reordered.
''' </summary>
Public Class UserSettings
    'Column Data
    Public Shared Property Default_Theme As Boolean
    ''' <summary>
    ''' Visibility, Order and Size are kept as the raw element text. Nothing in this class checks
    ''' that Order or Size is numeric or that Visibility reads True or False.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_Priority_Visibility As String
    ''' <summary>
    ''' Order and Size for Priority are children 1 and 2 of the first column element in the active
    ''' list's Column_Data. Save_User_Settings writes back whatever text they hold, so a non-numeric
    ''' value set here is saved and read back as it stands.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_Priority_Order As String
    Public Shared Property Active_Security_Call_Column_Priority_Size As String
    ''' <summary>
    ''' CallStatus exists only in the active list, where it is column element 1 of Column_Data. The
    ''' pending list has no CallStatus, so its later columns sit one position lower than their
    ''' active counterparts.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_CallStatus_Visibility As String
    Public Shared Property Active_Security_Call_Column_CallStatus_Order As String
    Public Shared Property Active_Security_Call_Column_CallStatus_Size As String
    ''' <summary>
    ''' CallType is column element 2 of the active Column_Data and element 1 of the pending one. Its
    ''' three values are saved from these properties.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_CallType_Visibility As String
    Public Shared Property Active_Security_Call_Column_CallType_Order As String
    Public Shared Property Active_Security_Call_Column_CallType_Size As String
    ''' <summary>
    ''' DispatchedOfficer appears only in the active list, at column element 3. No pending property
    ''' shares its position.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_DispatchedOfficer_Visibility As String
    Public Shared Property Active_Security_Call_Column_DispatchedOfficer_Order As String
    Public Shared Property Active_Security_Call_Column_DispatchedOfficer_Size As String
    ''' <summary>
    ''' DispatchGroup is read from column element 4 of the active list. The pending list has its own
    ''' DispatchGroup properties at element 2.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_DispatchGroup_Visibility As String
    Public Shared Property Active_Security_Call_Column_DispatchGroup_Order As String
    Public Shared Property Active_Security_Call_Column_DispatchGroup_Size As String
    ''' <summary>
    ''' Location is column element 5 in the active list and element 3 in the pending list.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_Location_Visibility As String
    Public Shared Property Active_Security_Call_Column_Location_Order As String
    Public Shared Property Active_Security_Call_Column_Location_Size As String
    ''' <summary>
    ''' SpecificLocation is column element 6 in the active list and element 4 in the pending list.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_SpecificLocation_Visibility As String
    Public Shared Property Active_Security_Call_Column_SpecificLocation_Order As String
    Public Shared Property Active_Security_Call_Column_SpecificLocation_Size As String
    ''' <summary>
    ''' DispatchTime is column element 7 in the active list and element 5 in the pending list.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_DispatchTime_Visibility As String
    Public Shared Property Active_Security_Call_Column_DispatchTime_Order As String
    Public Shared Property Active_Security_Call_Column_DispatchTime_Size As String
    ''' <summary>
    ''' DispatchNumber is column element 8 and appears only in the active list. The pending list has
    ''' TimeOnHold instead, at a different position.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_DispatchNumber_Visibility As String
    Public Shared Property Active_Security_Call_Column_DispatchNumber_Order As String
    Public Shared Property Active_Security_Call_Column_DispatchNumber_Size As String
    ''' <summary>
    ''' CurrentEditor is column element 9 in the active list and element 7 in the pending list. It
    ''' is the last active column whose values Save_User_Settings takes from these properties.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_CurrentEditor_Visibility As String
    Public Shared Property Active_Security_Call_Column_CurrentEditor_Order As String
    Public Shared Property Active_Security_Call_Column_CurrentEditor_Size As String
    ''' <summary>
    ''' DispatchGroupID is read from column element 10. Save_User_Settings ignores these three
    ''' properties and always writes False, 10 and 50. After a save and reload they therefore hold
    ''' "False", "10" and "50", whatever they held before.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_DispatchGroupID_Visibility As String
    Public Shared Property Active_Security_Call_Column_DispatchGroupID_Order As String
    Public Shared Property Active_Security_Call_Column_DispatchGroupID_Size As String
    ''' <summary>
    ''' CallID is read from column element 11. Save_User_Settings always writes False, 11 and 50 in
    ''' its place, so values assigned here do not survive a save.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_CallID_Visibility As String
    Public Shared Property Active_Security_Call_Column_CallID_Order As String
    Public Shared Property Active_Security_Call_Column_CallID_Size As String
    ''' <summary>
    ''' The Color column is the last active column, at element 12. It is saved as False, 12 and 50
    ''' no matter what these properties hold.
    ''' </summary>
    Public Shared Property Active_Security_Call_Column_Color_Visibility As String
    Public Shared Property Active_Security_Call_Column_Color_Order As String
    Public Shared Property Active_Security_Call_Column_Color_Size As String
    ''' <summary>
    ''' The pending list's Column_Data has eleven column elements, 0 to 10. Priority is first, and
    ''' its three values are saved from these properties.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_Priority_Visibility As String
    Public Shared Property Pending_Security_Call_Column_Priority_Order As String
    Public Shared Property Pending_Security_Call_Column_Priority_Size As String
    ''' <summary>
    ''' CallType is pending column element 1, and its values round-trip through the file.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_CallType_Visibility As String
    Public Shared Property Pending_Security_Call_Column_CallType_Order As String
    Public Shared Property Pending_Security_Call_Column_CallType_Size As String
    ''' <summary>
    ''' DispatchGroup is pending column element 2.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_DispatchGroup_Visibility As String
    Public Shared Property Pending_Security_Call_Column_DispatchGroup_Order As String
    Public Shared Property Pending_Security_Call_Column_DispatchGroup_Size As String
    ''' <summary>
    ''' Location is pending column element 3.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_Location_Visibility As String
    Public Shared Property Pending_Security_Call_Column_Location_Order As String
    Public Shared Property Pending_Security_Call_Column_Location_Size As String
    ''' <summary>
    ''' SpecificLocation is pending column element 4.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_SpecificLocation_Visibility As String
    Public Shared Property Pending_Security_Call_Column_SpecificLocation_Order As String
    Public Shared Property Pending_Security_Call_Column_SpecificLocation_Size As String
    ''' <summary>
    ''' DispatchTime is pending column element 5.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_DispatchTime_Visibility As String
    Public Shared Property Pending_Security_Call_Column_DispatchTime_Order As String
    Public Shared Property Pending_Security_Call_Column_DispatchTime_Size As String
    ''' <summary>
    ''' TimeOnHold exists only in the pending list, at column element 6. Its three values are saved
    ''' from these properties.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_TimeOnHold_Visibility As String
    Public Shared Property Pending_Security_Call_Column_TimeOnHold_Order As String
    Public Shared Property Pending_Security_Call_Column_TimeOnHold_Size As String
    ''' <summary>
    ''' CurrentEditor is pending column element 7. It is the last pending column whose values the
    ''' save takes from the properties.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_CurrentEditor_Visibility As String
    Public Shared Property Pending_Security_Call_Column_CurrentEditor_Order As String
    Public Shared Property Pending_Security_Call_Column_CurrentEditor_Size As String
    ''' <summary>
    ''' DispatchGroupID is pending column element 8, but the save writes False, 7 and 50 for it. Its
    ''' element position (8) and its saved Order text (7) are separate things.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_DispatchGroupID_Visibility As String
    Public Shared Property Pending_Security_Call_Column_DispatchGroupID_Order As String
    Public Shared Property Pending_Security_Call_Column_DispatchGroupID_Size As String
    ''' <summary>
    ''' CallID is pending column element 9, and the save always writes False, 8 and 50.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_CallID_Visibility As String
    Public Shared Property Pending_Security_Call_Column_CallID_Order As String
    Public Shared Property Pending_Security_Call_Column_CallID_Size As String
    ''' <summary>
    ''' Color is pending column element 10, the last one, and the save always writes False, 9 and
    ''' 50.
    ''' </summary>
    Public Shared Property Pending_Security_Call_Column_Color_Visibility As String
    Public Shared Property Pending_Security_Call_Column_Color_Order As String
    Public Shared Property Pending_Security_Call_Column_Color_Size As String
    ''' <summary>
    ''' The officer-key column is element 0 of the dispatched-officer Column_Data.
    ''' Save_User_Settings never reads these three properties and always writes False, 9 and 50.
    ''' </summary>
    Public Shared Property Dispatched_Officer_Column_OfficerKey_Visibility As String
    Public Shared Property Dispatched_Officer_Column_OfficerKey_Order As String
    Public Shared Property Dispatched_Officer_Column_OfficerKey_Size As String
    ''' <summary>
    ''' Rank is dispatched-officer column element 1. Its values round-trip through the file.
    ''' </summary>
    Public Shared Property Dispatched_Officer_Column_Rank_Visibility As String
    Public Shared Property Dispatched_Officer_Column_Rank_Order As String
    Public Shared Property Dispatched_Officer_Column_Rank_Size As String
    ''' <summary>
    ''' ID is dispatched-officer column element 2.
    ''' </summary>
    Public Shared Property Dispatched_Officer_Column_ID_Visibility As String
    Public Shared Property Dispatched_Officer_Column_ID_Order As String
    Public Shared Property Dispatched_Officer_Column_ID_Size As String
    ''' <summary>
    ''' AKA is dispatched-officer column element 3. The available-officer list keeps its own
    ''' separate AKA properties.
    ''' </summary>
    Public Shared Property Dispatched_Officer_Column_AKA_Visibility As String
    Public Shared Property Dispatched_Officer_Column_AKA_Order As String
    Public Shared Property Dispatched_Officer_Column_AKA_Size As String
    ''' <summary>
    ''' Dispatched is dispatched-officer column element 4.
    ''' </summary>
    Public Shared Property Dispatched_Officer_Column_Dispatched_Visibility As String
    Public Shared Property Dispatched_Officer_Column_Dispatched_Order As String
    Public Shared Property Dispatched_Officer_Column_Dispatched_Size As String
    ''' <summary>
    ''' EnRte is dispatched-officer column element 5.
    ''' </summary>
    Public Shared Property Dispatched_Officer_Column_EnRte_Visibility As String
    Public Shared Property Dispatched_Officer_Column_EnRte_Order As String
    Public Shared Property Dispatched_Officer_Column_EnRte_Size As String
    ''' <summary>
    ''' Arrived is dispatched-officer column element 6.
    ''' </summary>
    Public Shared Property Dispatched_Officer_Column_Arrived_Visibility As String
    Public Shared Property Dispatched_Officer_Column_Arrived_Order As String
    Public Shared Property Dispatched_Officer_Column_Arrived_Size As String
    ''' <summary>
    ''' Cleared is dispatched-officer column element 7.
    ''' </summary>
    Public Shared Property Dispatched_Officer_Column_Cleared_Visibility As String
    Public Shared Property Dispatched_Officer_Column_Cleared_Order As String
    Public Shared Property Dispatched_Officer_Column_Cleared_Size As String
    ''' <summary>
    ''' Disposition is dispatched-officer column element 8.
    ''' </summary>
    Public Shared Property Dispatched_Officer_Column_Disposition_Visibility As String
    Public Shared Property Dispatched_Officer_Column_Disposition_Order As String
    Public Shared Property Dispatched_Officer_Column_Disposition_Size As String
    ''' <summary>
    ''' Activity is dispatched-officer column element 9, the last of the ten.
    ''' </summary>
    Public Shared Property Dispatched_Officer_Column_Activity_Visibility As String
    Public Shared Property Dispatched_Officer_Column_Activity_Order As String
    Public Shared Property Dispatched_Officer_Column_Activity_Size As String
    ''' <summary>
    ''' OfficerId is available-officer column element 0. Save_User_Settings always writes False, 0
    ''' and 50 and does not read these properties.
    ''' </summary>
    Public Shared Property Available_Officer_Column_OfficerId_Visibility As String
    Public Shared Property Available_Officer_Column_OfficerId_Order As String
    Public Shared Property Available_Officer_Column_OfficerId_Size As String
    ''' <summary>
    ''' Badge is available-officer column element 1. It is the first available-officer column whose
    ''' values round-trip.
    ''' </summary>
    Public Shared Property Available_Officer_Column_Badge_Visibility As String
    Public Shared Property Available_Officer_Column_Badge_Order As String
    Public Shared Property Available_Officer_Column_Badge_Size As String
    ''' <summary>
    ''' AKA is available-officer column element 2.
    ''' </summary>
    Public Shared Property Available_Officer_Column_AKA_Visibility As String
    Public Shared Property Available_Officer_Column_AKA_Order As String
    Public Shared Property Available_Officer_Column_AKA_Size As String
    ''' <summary>
    ''' First_Name is read from available-officer column element 3. The save writes that element
    ''' under the name FirstName, which is harmless because only its position is used.
    ''' </summary>
    Public Shared Property Available_Officer_Column_First_Name_Visibility As String
    Public Shared Property Available_Officer_Column_First_Name_Order As String
    Public Shared Property Available_Officer_Column_First_Name_Size As String
    ''' <summary>
    ''' Last_Name is element 4, written under the name LastName.
    ''' </summary>
    Public Shared Property Available_Officer_Column_Last_Name_Visibility As String
    Public Shared Property Available_Officer_Column_Last_Name_Order As String
    Public Shared Property Available_Officer_Column_Last_Name_Size As String
    ''' <summary>
    ''' AreaBeatSector is available-officer column element 5, the last one saved from its
    ''' properties.
    ''' </summary>
    Public Shared Property Available_Officer_Column_AreaBeatSector_Visibility As String
    Public Shared Property Available_Officer_Column_AreaBeatSector_Order As String
    Public Shared Property Available_Officer_Column_AreaBeatSector_Size As String
    ''' <summary>
    ''' Group is element 6. The save always writes False, 6 and 50, so these properties only ever
    ''' reload those values from a saved file.
    ''' </summary>
    Public Shared Property Available_Officer_Column_Group_Visibility As String
    Public Shared Property Available_Officer_Column_Group_Order As String
    Public Shared Property Available_Officer_Column_Group_Size As String
    ''' <summary>
    ''' Status is element 7 and is saved as False, 7 and 50 regardless of these properties.
    ''' </summary>
    Public Shared Property Available_Officer_Column_Status_Visibility As String
    Public Shared Property Available_Officer_Column_Status_Order As String
    Public Shared Property Available_Officer_Column_Status_Size As String
    Private Shared _Pending_Security_Call_Column_Order As String
    'Control Colors
    Public Shared Property Toolbar_Background_Color As Color
    Public Shared Property Toolbar_Font_Color As Color
    ''' <summary>
    ''' Clock_Fore_Color is child 0 of Clock and Clock_Back_Color is child 1. Swapping their
    ''' elements in a file swaps the colours without any error.
    ''' </summary>
    Public Shared Property Clock_Fore_Color As Color
    Public Shared Property Clock_Back_Color As Color
    ''' <summary>
    ''' The active-list colours are children 1 to 6 of Active_Security_Calls, after Column_Data, in
    ''' the order declared here.
    ''' </summary>
    Public Shared Property Active_Security_Background_Color As Color
    Public Shared Property Active_Security_Font_Color As Color
    Public Shared Property Active_Security_List_Background_Color As Color
    Public Shared Property Active_Security_List_Font_Color As Color
    Public Shared Property Active_Security_Alternating_List_Background_Color As Color
    Public Shared Property Active_Security_Alternating_List_Font_Color As Color
    ''' <summary>
    ''' The pending-list colours are children 1 to 6 of Pending_Security_Calls, in the same order as
    ''' the active-list colours.
    ''' </summary>
    Public Shared Property Pending_Security_Background_Color As Color
    Public Shared Property Pending_Security_Font_Color As Color
    Public Shared Property Pending_Security_List_Background_Color As Color
    Public Shared Property Pending_Security_List_Font_Color As Color
    Public Shared Property Pending_Security_Alternating_List_Background_Color As Color
    Public Shared Property Pending_Security_Alternating_List_Font_Color As Color
    ''' <summary>
    ''' The six _History_ fields come from Historical_Security_Calls. That section has no
    ''' Column_Data, so its colours are children 0 to 5 rather than 1 to 6.
    ''' </summary>
    Private Shared _History_Security_Background_Color As Color
    Private Shared _History_Security_Font_Color As Color
    Private Shared _History_Security_List_Background_Color As Color
    Private Shared _History_Security_List_Font_Color As Color
    Private Shared _History_Security_Alternating_List_Background_Color As Color
    Private Shared _History_Security_Alternating_List_Font_Color As Color
    ''' <summary>
    ''' The Historical_ properties wrap the _History_ fields, and the load and save code uses those
    ''' fields directly.
    ''' </summary>
    Public Shared Property Historical_Security_Background_Color As Color
        Get
            ' This returns the field that the load, the theme and the save use directly, so it
            ' reflects the most recent of those or of a set through this property.
            Return _History_Security_Background_Color
        End Get
        Set(ByVal value As Color)
            ' Save_User_Settings writes the field, so a value set here is what the next save
            ' stores.
            _History_Security_Background_Color = value
        End Set
    End Property
    Public Shared Property Historical_Security_Font_Color As Color
        Get
            Return _History_Security_Font_Color
        End Get
        Set(ByVal value As Color)
            _History_Security_Font_Color = value
        End Set
    End Property
    Public Shared Property Historical_Security_List_Background_Color As Color
        Get
            Return _History_Security_List_Background_Color
        End Get
        Set(ByVal value As Color)
            _History_Security_List_Background_Color = value
        End Set
    End Property
    Public Shared Property Historical_Security_List_Font_Color As Color
        Get
            Return _History_Security_List_Font_Color
        End Get
        Set(ByVal value As Color)
            _History_Security_List_Font_Color = value
        End Set
    End Property
    Public Shared Property Historical_Security_Alternating_List_Background_Color As Color
        Get
            Return _History_Security_Alternating_List_Background_Color
        End Get
        Set(ByVal value As Color)
            _History_Security_Alternating_List_Background_Color = value
        End Set
    End Property
    Public Shared Property Historical_Security_Alternating_List_Font_Color As Color
        Get
            Return _History_Security_Alternating_List_Font_Color
        End Get
        Set(ByVal value As Color)
            _History_Security_Alternating_List_Font_Color = value
        End Set
    End Property
    ''' <summary>
    ''' The four available-officer colours are children 0 to 3 of Available_Officers, in the order
    ''' declared here.
    ''' </summary>
    Public Shared Property Available_Officers_Background_Color As Color
    Public Shared Property Available_Officers_Default_Font_Color As Color
    Public Shared Property Available_Officers_Available_Font_Color As Color
    Public Shared Property Available_Officers_Dispatched_Font_Color As Color
    ''' <summary>
    ''' Call_Background_Color and Call_Font_Color are children 0 and 1 of Active_Call. They come
    ''' before Font_Size_Notes.
    ''' </summary>
    Public Shared Property Call_Background_Color As Color
    Public Shared Property Call_Font_Color As Color
    ''' <summary>
    ''' The call-control colours are children 5 and 6 of Active_Call, the last two. They are read
    ''' after the notes colours, even though they are declared before them here.
    ''' </summary>
    Public Shared Property Call_Control_Background_Color As Color
    Public Shared Property Call_Control_Font_Color As Color
    ''' <summary>
    ''' The notes colours are children 3 and 4 of Active_Call, after the integer font size at 2.
    ''' </summary>
    Public Shared Property Notes_Background_Color As Color
    Public Shared Property Notes_Font_Color As Color
    ''' <summary>
    ''' An integer font size stored alongside the Active_Call colours.
    ''' </summary>
    Public Shared Property Font_Size_Notes As Int32
    ''' <summary>
    ''' List header colours are children 0 and 1 of the Application section.
    ''' </summary>
    Public Shared Property List_Header_Background_Color As Color
    Public Shared Property List_Header_Font_Color As Color
    ''' <summary>
    ''' List selection colours are children 2 and 3 of Application.
    ''' </summary>
    Public Shared Property List_Selection_Background_Color As Color
    Public Shared Property List_Selection_Font_Color As Color
    ''' <summary>
    ''' Active-call row colours are children 4 and 5 of Application. They are followed by the two
    ''' divider positions.
    ''' </summary>
    Public Shared Property List_Active_Call_Background_Color As Color
    Public Shared Property List_Active_Call_Font_Color As Color
    'Window Colors
    Public Shared Property Vertical_Divider_Position As System.Int32
    Public Shared Property Horizontal_Divider_Position As System.Int32
    'Group Colors
    Public Shared Property Group_Colors As DataTable
    'Dispatched Officer Column Visible/Order
    Public Shared Property Dispatched_Officer_Columns As DataTable
    'Spell Check
    Public Shared Property SpellingAutoCheck As Boolean
    Public Shared Property SpellingIgnoreCap As Boolean
    Public Shared Property SpellingIgnoreURL As Boolean
    Public Shared Property SpellingDigits As Boolean
    Public Shared Property SpellingUseCustom As Boolean
    ''' <summary>
    ''' Kept as the raw text of the sixth Spelling element.
    ''' </summary>
    Public Shared Property SpellingDictionary As String

    ''' <summary>
    ''' Loads the active user's saved preferences. If the user has no file yet, the Default theme is
    ''' applied instead. If the file cannot be read in full, it is deleted after a message and the
    ''' Default theme is applied. Nothing is written back here, so a file only reappears after
    ''' Save_User_Settings runs.
    ''' </summary>
    Public Shared Sub Load_User_Settings()
        Dim doc As XmlDocument
        Dim dispatched_officers As XmlNodeList
        Dim available_officers As XmlNodeList
        Dim active_security_call As XmlNodeList
        Dim application_settings As XmlNodeList
        Dim dispatched_call As XmlNodeList
        Dim group_color_nodes As XmlNodeList
        Dim spelling As XmlNodeList
        Dim dispatched_officer_column_nodes As XmlNodeList
        Dim active_call As XmlNodeList
        Dim notes As XmlNodeList
        Dim pending_call As XmlNodeList
        Dim UserID As Int32
        Dim Reader As XmlNode
        Dim Reader2 As XmlNode
        Dim dispatched_column As XmlNodeList
        Dim available_column As XmlNodeList
        Dim clock As XmlNodeList
        ' The id is read before the Try, so an exception from this line reaches the caller instead
        ' of the reset path. The Catch later reuses this value to delete the file.
        UserID = GlobalSettings.Authentication.ActiveUser.Id
        Try
            ' The file path is keyed only by the numeric user id. For example, user 42 reads
            ' "<StartupPath>\Settings\Users\42.xml".
            If System.IO.File.Exists(Application.StartupPath & "\Settings\Users\" & UserID & ".xml") = True Then
                ' Cleared before parsing starts. The Catch sets it back to True if parsing fails.
                _Default_Theme = False
                'Create document and load
                doc = New XmlDocument
                ' With no resolver, loading this file resolves no external DTD or entity
                ' references.
                doc.XmlResolver = Nothing
                ' A file that is not well-formed XML throws here, and the Catch deletes it and
                ' applies the Default theme, the same as for a file with missing elements.
                doc.Load(Application.StartupPath & "\Settings\Users\" & UserID & ".xml")
                'Applications Column Data
                active_security_call = doc.GetElementsByTagName("Active_Security_Calls")
                ' Every value here is picked by child position, and element names are never
                ' checked. Column_Data is child 0 of Active_Security_Calls, each column is a child
                ' of Column_Data in the order Save_User_Settings writes them (Priority 0 through
                ' Color 12), and inside a column Visibility, Order and Size are children 0, 1 and
                ' 2. A missing element yields Nothing and fails with a NullReferenceException,
                ' which lands in the Catch and resets the file.
                _Active_Security_Call_Column_Priority_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(0).InnerText
                _Active_Security_Call_Column_Priority_Order = active_security_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(1).InnerText
                _Active_Security_Call_Column_Priority_Size = active_security_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(2).InnerText
                ' CallStatus is read from column element 1. This is the active list's only column
                ' with no pending counterpart in the same place.
                _Active_Security_Call_Column_CallStatus_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(0).InnerText
                _Active_Security_Call_Column_CallStatus_Order = active_security_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(1).InnerText
                _Active_Security_Call_Column_CallStatus_Size = active_security_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(2).InnerText
                _Active_Security_Call_Column_CallType_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(0).InnerText
                _Active_Security_Call_Column_CallType_Order = active_security_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(1).InnerText
                _Active_Security_Call_Column_CallType_Size = active_security_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(2).InnerText
                _Active_Security_Call_Column_DispatchedOfficer_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(0).InnerText
                _Active_Security_Call_Column_DispatchedOfficer_Order = active_security_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(1).InnerText
                _Active_Security_Call_Column_DispatchedOfficer_Size = active_security_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(2).InnerText
                _Active_Security_Call_Column_DispatchGroup_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(0).InnerText
                _Active_Security_Call_Column_DispatchGroup_Order = active_security_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(1).InnerText
                _Active_Security_Call_Column_DispatchGroup_Size = active_security_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(2).InnerText
                _Active_Security_Call_Column_Location_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(0).InnerText
                _Active_Security_Call_Column_Location_Order = active_security_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(1).InnerText
                _Active_Security_Call_Column_Location_Size = active_security_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(2).InnerText
                _Active_Security_Call_Column_SpecificLocation_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(0).InnerText
                _Active_Security_Call_Column_SpecificLocation_Order = active_security_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(1).InnerText
                _Active_Security_Call_Column_SpecificLocation_Size = active_security_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(2).InnerText
                _Active_Security_Call_Column_DispatchTime_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(0).InnerText
                _Active_Security_Call_Column_DispatchTime_Order = active_security_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(1).InnerText
                _Active_Security_Call_Column_DispatchTime_Size = active_security_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(2).InnerText
                _Active_Security_Call_Column_DispatchNumber_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(0).InnerText
                _Active_Security_Call_Column_DispatchNumber_Order = active_security_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(1).InnerText
                _Active_Security_Call_Column_DispatchNumber_Size = active_security_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(2).InnerText
                _Active_Security_Call_Column_CurrentEditor_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(0).InnerText
                _Active_Security_Call_Column_CurrentEditor_Order = active_security_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(1).InnerText
                _Active_Security_Call_Column_CurrentEditor_Size = active_security_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(2).InnerText
                ' Files written by Save_User_Settings always hold False, 10 and 50 at element 10,
                ' so after a round trip these three fields hold that text.
                _Active_Security_Call_Column_DispatchGroupID_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(0).InnerText
                _Active_Security_Call_Column_DispatchGroupID_Order = active_security_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(1).InnerText
                _Active_Security_Call_Column_DispatchGroupID_Size = active_security_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(2).InnerText
                _Active_Security_Call_Column_CallID_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(11).ChildNodes(0).InnerText
                _Active_Security_Call_Column_CallID_Order = active_security_call(0).ChildNodes(0).ChildNodes(11).ChildNodes(1).InnerText
                _Active_Security_Call_Column_CallID_Size = active_security_call(0).ChildNodes(0).ChildNodes(11).ChildNodes(2).InnerText
                ' Element 12 is the last column read. The colour reads that follow return to
                ' Active_Security_Calls itself and do not stay inside Column_Data.
                _Active_Security_Call_Column_Color_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(12).ChildNodes(0).InnerText
                _Active_Security_Call_Column_Color_Order = active_security_call(0).ChildNodes(0).ChildNodes(12).ChildNodes(1).InnerText
                _Active_Security_Call_Column_Color_Size = active_security_call(0).ChildNodes(0).ChildNodes(12).ChildNodes(2).InnerText
                ' Colours are stored as the signed Int32 from Color.ToArgb. For example, opaque
                ' white is stored as -1 and opaque black as -16777216, and FromArgb restores the
                ' alpha channel as well. Here the value is taken from the element's text child,
                ' which equals the element's own InnerText.
                _Active_Security_Background_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(1).ChildNodes(0).InnerText))
                ' CInt accepts a decimal string with a leading minus sign, so a negative ARGB such
                ' as -65536 (opaque red) parses. Text outside the Int32 range throws an
                ' OverflowException and resets the file.
                _Active_Security_Font_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(2).ChildNodes(0).InnerText))
                _Active_Security_List_Background_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(3).ChildNodes(0).InnerText))
                _Active_Security_List_Font_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(4).ChildNodes(0).InnerText))
                _Active_Security_Alternating_List_Background_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(5).ChildNodes(0).InnerText))
                _Active_Security_Alternating_List_Font_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(6).ChildNodes(0).InnerText))
                ' The pending section has the same shape as the active one, but its Column_Data
                ' holds eleven column elements instead of thirteen.
                pending_call = doc.GetElementsByTagName("Pending_Security_Calls")
                ' The pending columns are read from positions 0 to 10, in the order
                ' Save_User_Settings writes them: Priority, CallType, DispatchGroup, Location,
                ' SpecificLocation, DispatchTime, TimeOnHold, CurrentEditor, DispatchGroupID,
                ' CallID, Color.
                _Pending_Security_Call_Column_Priority_Visibility = pending_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_Priority_Order = pending_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_Priority_Size = pending_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(2).InnerText
                _Pending_Security_Call_Column_CallType_Visibility = pending_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_CallType_Order = pending_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_CallType_Size = pending_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(2).InnerText
                _Pending_Security_Call_Column_DispatchGroup_Visibility = pending_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_DispatchGroup_Order = pending_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_DispatchGroup_Size = pending_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(2).InnerText
                _Pending_Security_Call_Column_Location_Visibility = pending_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_Location_Order = pending_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_Location_Size = pending_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(2).InnerText
                _Pending_Security_Call_Column_SpecificLocation_Visibility = pending_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_SpecificLocation_Order = pending_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_SpecificLocation_Size = pending_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(2).InnerText
                _Pending_Security_Call_Column_DispatchTime_Visibility = pending_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_DispatchTime_Order = pending_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_DispatchTime_Size = pending_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(2).InnerText
                ' TimeOnHold sits at position 6, where the active list has SpecificLocation.
                ' Pending indexes cannot be copied from the active block.
                _Pending_Security_Call_Column_TimeOnHold_Visibility = pending_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_TimeOnHold_Order = pending_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_TimeOnHold_Size = pending_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(2).InnerText
                _Pending_Security_Call_Column_CurrentEditor_Visibility = pending_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_CurrentEditor_Order = pending_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_CurrentEditor_Size = pending_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(2).InnerText
                ' Position 8 holds the DispatchGroupID element. In a saved file its Order text is
                ' "7", which shows that the position and the Order value are independent.
                _Pending_Security_Call_Column_DispatchGroupID_Visibility = pending_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_DispatchGroupID_Order = pending_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_DispatchGroupID_Size = pending_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(2).InnerText
                _Pending_Security_Call_Column_CallID_Visibility = pending_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_CallID_Order = pending_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_CallID_Size = pending_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(2).InnerText
                _Pending_Security_Call_Column_Color_Visibility = pending_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(0).InnerText
                _Pending_Security_Call_Column_Color_Order = pending_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(1).InnerText
                _Pending_Security_Call_Column_Color_Size = pending_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(2).InnerText
                ' Unlike the active-call block, this reads the element's InnerText directly. For
                ' an element that holds only a number, the result is the same.
                _Pending_Security_Background_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(1).InnerText))
                _Pending_Security_Font_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(2).InnerText))
                _Pending_Security_List_Background_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(3).InnerText))
                _Pending_Security_List_Font_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(4).InnerText))
                _Pending_Security_Alternating_List_Background_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(5).InnerText))
                _Pending_Security_Alternating_List_Font_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(6).InnerText))
                Dim Historical_Security_Calls As XmlNodeList
                ' This section holds only six colour elements and has no Column_Data, so the reads
                ' below start at child 0.
                Historical_Security_Calls = doc.GetElementsByTagName("Historical_Security_Calls")
                ' These assign the _History_ fields that back the Historical_ properties, so the
                ' property setters are not called.
                _History_Security_Background_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(0).InnerText))
                _History_Security_Font_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(1).InnerText))
                _History_Security_List_Background_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(2).InnerText))
                _History_Security_List_Font_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(3).InnerText))
                _History_Security_Alternating_List_Background_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(4).InnerText))
                _History_Security_Alternating_List_Font_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(5).InnerText))
                ' The name differs from "Dispatched_Officers", the section read later for
                ' Dispatched_Officer_Columns. GetElementsByTagName matches whole names exactly, so
                ' the two never pick up each other's elements.
                dispatched_column = doc.GetElementsByTagName("Dispatched_Officer_List")
                ' Child 0 is the officer-key column. Save_User_Settings writes it as
                ' DispatchedOfficerKey, and the name is ignored here because only its position is
                ' used.
                _Dispatched_Officer_Column_OfficerKey_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(0).InnerText
                _Dispatched_Officer_Column_OfficerKey_Order = dispatched_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(1).InnerText
                _Dispatched_Officer_Column_OfficerKey_Size = dispatched_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(2).InnerText
                ' The remaining nine dispatched-officer columns follow at positions 1 to 9: Rank,
                ' ID, AKA, Dispatched, EnRte, Arrived, Cleared, Disposition, Activity.
                _Dispatched_Officer_Column_Rank_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(0).InnerText
                _Dispatched_Officer_Column_Rank_Order = dispatched_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(1).InnerText
                _Dispatched_Officer_Column_Rank_Size = dispatched_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(2).InnerText
                _Dispatched_Officer_Column_ID_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(0).InnerText
                _Dispatched_Officer_Column_ID_Order = dispatched_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(1).InnerText
                _Dispatched_Officer_Column_ID_Size = dispatched_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(2).InnerText
                _Dispatched_Officer_Column_AKA_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(0).InnerText
                _Dispatched_Officer_Column_AKA_Order = dispatched_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(1).InnerText
                _Dispatched_Officer_Column_AKA_Size = dispatched_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(2).InnerText
                _Dispatched_Officer_Column_Dispatched_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(0).InnerText
                _Dispatched_Officer_Column_Dispatched_Order = dispatched_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(1).InnerText
                _Dispatched_Officer_Column_Dispatched_Size = dispatched_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(2).InnerText
                _Dispatched_Officer_Column_EnRte_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(0).InnerText
                _Dispatched_Officer_Column_EnRte_Order = dispatched_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(1).InnerText
                _Dispatched_Officer_Column_EnRte_Size = dispatched_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(2).InnerText
                _Dispatched_Officer_Column_Arrived_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(0).InnerText
                _Dispatched_Officer_Column_Arrived_Order = dispatched_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(1).InnerText
                _Dispatched_Officer_Column_Arrived_Size = dispatched_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(2).InnerText
                _Dispatched_Officer_Column_Cleared_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(0).InnerText
                _Dispatched_Officer_Column_Cleared_Order = dispatched_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(1).InnerText
                _Dispatched_Officer_Column_Cleared_Size = dispatched_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(2).InnerText
                _Dispatched_Officer_Column_Disposition_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(8).ChildNodes(0).InnerText
                _Dispatched_Officer_Column_Disposition_Order = dispatched_column(0).ChildNodes(0).ChildNodes(8).ChildNodes(1).InnerText
                _Dispatched_Officer_Column_Disposition_Size = dispatched_column(0).ChildNodes(0).ChildNodes(8).ChildNodes(2).InnerText
                _Dispatched_Officer_Column_Activity_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(9).ChildNodes(0).InnerText
                _Dispatched_Officer_Column_Activity_Order = dispatched_column(0).ChildNodes(0).ChildNodes(9).ChildNodes(1).InnerText
                _Dispatched_Officer_Column_Activity_Size = dispatched_column(0).ChildNodes(0).ChildNodes(9).ChildNodes(2).InnerText
                available_column = doc.GetElementsByTagName("Available_Officer_List")
                ' The available-officer list has eight columns, in positions 0 (OfficerId) through
                ' 7 (Status).
                _Available_Officer_Column_OfficerId_Visibility = available_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(0).InnerText
                _Available_Officer_Column_OfficerId_Order = available_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(1).InnerText
                _Available_Officer_Column_OfficerId_Size = available_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(2).InnerText
                _Available_Officer_Column_Badge_Visibility = available_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(0).InnerText
                _Available_Officer_Column_Badge_Order = available_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(1).InnerText
                _Available_Officer_Column_Badge_Size = available_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(2).InnerText
                _Available_Officer_Column_AKA_Visibility = available_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(0).InnerText
                _Available_Officer_Column_AKA_Order = available_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(1).InnerText
                _Available_Officer_Column_AKA_Size = available_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(2).InnerText
                ' Position 3 is written as FirstName and position 4 as LastName. The loader never
                ' compares names, so these fields still receive the right values.
                _Available_Officer_Column_First_Name_Visibility = available_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(0).InnerText
                _Available_Officer_Column_First_Name_Order = available_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(1).InnerText
                _Available_Officer_Column_First_Name_Size = available_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(2).InnerText
                _Available_Officer_Column_Last_Name_Visibility = available_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(0).InnerText
                _Available_Officer_Column_Last_Name_Order = available_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(1).InnerText
                _Available_Officer_Column_Last_Name_Size = available_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(2).InnerText
                _Available_Officer_Column_AreaBeatSector_Visibility = available_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(0).InnerText
                _Available_Officer_Column_AreaBeatSector_Order = available_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(1).InnerText
                _Available_Officer_Column_AreaBeatSector_Size = available_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(2).InnerText
                ' Positions 6 and 7, Group and Status, always read "False", the fixed Order and
                ' "50" from a file that Save_User_Settings wrote.
                _Available_Officer_Column_Group_Visibility = available_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(0).InnerText
                _Available_Officer_Column_Group_Order = available_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(1).InnerText
                _Available_Officer_Column_Group_Size = available_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(2).InnerText
                _Available_Officer_Column_Status_Visibility = available_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(0).InnerText
                _Available_Officer_Column_Status_Order = available_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(1).InnerText
                _Available_Officer_Column_Status_Size = available_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(2).InnerText
                'TOOLBAR
                Dim toolbar As XmlNodeList
                ' Toolbar has no Column_Data, so its two colours are children 0 and 1.
                toolbar = doc.GetElementsByTagName("Toolbar")
                _Toolbar_Background_Color = Color.FromArgb(CInt(toolbar(0).ChildNodes(0).InnerText))
                _Toolbar_Font_Color = Color.FromArgb(CInt(toolbar(0).ChildNodes(1).InnerText))
                'CLOCK
                clock = doc.GetElementsByTagName("Clock")
                ' Fore colour first, back colour second. Save_User_Settings writes them in the
                ' same order.
                _Clock_Fore_Color = Color.FromArgb(CInt(clock(0).ChildNodes(0).InnerText))
                _Clock_Back_Color = Color.FromArgb(CInt(clock(0).ChildNodes(1).InnerText))
                'AVAILABLE OFFICER
                available_officers = doc.GetElementsByTagName("Available_Officers")
                ' Four colours in order: background, default font, available font, dispatched
                ' font.
                _Available_Officers_Background_Color = Color.FromArgb(CInt(available_officers(0).ChildNodes(0).InnerText))
                _Available_Officers_Default_Font_Color = Color.FromArgb(CInt(available_officers(0).ChildNodes(1).InnerText))
                _Available_Officers_Available_Font_Color = Color.FromArgb(CInt(available_officers(0).ChildNodes(2).InnerText))
                _Available_Officers_Dispatched_Font_Color = Color.FromArgb(CInt(available_officers(0).ChildNodes(3).InnerText))
                'ACTIVE CALL - UNDOCKED
                active_call = doc.GetElementsByTagName("Active_Call")
                ' Active_Call mixes colours and one integer. Positions 0 and 1 are colours, 2 is
                ' the notes font size, 3 and 4 the notes colours, and 5 and 6 the call-control
                ' colours.
                _Call_Background_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(0).InnerText))
                _Call_Font_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(1).InnerText))
                ' The notes font size is an integer placed between colour elements at position 2.
                ' Moving it would make CInt and FromArgb read the wrong values.
                _Font_Size_Notes = CInt(active_call(0).ChildNodes(2).InnerText)
                _Notes_Background_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(3).InnerText))
                _Notes_Font_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(4).InnerText))
                ' The call-control colours come last, at positions 5 and 6 of Active_Call.
                _Call_Control_Background_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(5).InnerText))
                _Call_Control_Font_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(6).InnerText))
                'APPLICATION
                application_settings = doc.GetElementsByTagName("Application")
                ' Application holds eight children: six ARGB colours at 0 to 5, then the two
                ' divider positions at 6 and 7.
                _List_Header_Background_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(0).InnerText))
                _List_Header_Font_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(1).InnerText))
                _List_Selection_Background_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(2).InnerText))
                _List_Selection_Font_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(3).InnerText))
                _List_Active_Call_Background_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(4).InnerText))
                _List_Active_Call_Font_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(5).InnerText))
                ' Divider positions are children 6 and 7 of Application, after the six list
                ' colours.
                _Vertical_Divider_Position = CInt(application_settings(0).ChildNodes(6).InnerText)
                _Horizontal_Divider_Position = CInt(application_settings(0).ChildNodes(7).InnerText)
                'SPELLING
                spelling = doc.GetElementsByTagName("Spelling")
                ' CBool accepts the "True" and "False" text that CStr writes in
                ' Save_User_Settings. Any other text throws and resets the file.
                _SpellingAutoCheck = CBool(spelling(0).ChildNodes(0).InnerText)
                _SpellingIgnoreCap = CBool(spelling(0).ChildNodes(1).InnerText)
                _SpellingIgnoreURL = CBool(spelling(0).ChildNodes(2).InnerText)
                _SpellingDigits = CBool(spelling(0).ChildNodes(3).InnerText)
                _SpellingUseCustom = CBool(spelling(0).ChildNodes(4).InnerText)
                ' The dictionary is kept as raw text. An empty element reads back as an empty
                ' string.
                _SpellingDictionary = spelling(0).ChildNodes(5).InnerText
                'GROUP COLORS
                Dim table_groupcolors As DataTable = New DataTable
                ' Columns.Add with only a name creates String columns, so both Group_ID and Color
                ' hold text.
                table_groupcolors.Columns.Add("Group_ID")
                table_groupcolors.Columns.Add("Color")
                group_color_nodes = doc.GetElementsByTagName("Group_Colors")
                ' Each child of Group_Colors is one group: the element name becomes Group_ID and
                ' the text becomes Color. The group id therefore travels as an XML element name.
                For Each Reader In group_color_nodes(0).ChildNodes
                    ' ChildNodes also holds non-element children. A comment placed inside
                    ' Group_Colors would be added as a row with Group_ID "#comment". The
                    ' whitespace from indentation is not, because XmlDocument drops it on load by
                    ' default.
                    table_groupcolors.Rows.Add(Reader.Name, Reader.InnerText)
                Next
                ' The shared table is replaced only after the loop finishes. A failure in the loop
                ' leaves the previous Group_Colors in place until the Catch's Initilize_Theme
                ' replaces it.
                _Group_Colors = table_groupcolors
                'DISPATCHED OFFICER COLUMNS
                Dim table_dispatched_columns As DataTable = New DataTable
                ' The typed columns make Rows.Add convert the split text. An Index that is not an
                ' integer, or a Show that is not a Boolean string, throws and sends
                ' Load_User_Settings to its Catch.
                table_dispatched_columns.Columns.Add("Index", Type.GetType("System.Int32"))
                table_dispatched_columns.Columns.Add("Show", Type.GetType("System.Boolean"))
                table_dispatched_columns.Columns.Add("Name", Type.GetType("System.String"))
                table_dispatched_columns.Columns.Add("DBID", Type.GetType("System.String"))
                ' Child elements of Dispatched_Officers are read in document order, and each one
                ' becomes a row in that order.
                dispatched_officer_column_nodes = doc.GetElementsByTagName("Dispatched_Officers")
                Dim Values() As String
                ' An empty Dispatched_Officers section gives a table with its four columns and no
                ' rows, without an error.
                For Each Reader2 In dispatched_officer_column_nodes(0).ChildNodes
                    ' Each child's text holds Index, Show and Name joined by colons, and the
                    ' element name is the DBID. For example, <Rank>3:True:Rank</Rank> gives Index
                    ' 3, Show True, Name "Rank" and DBID "Rank". A Name that contains ':' is cut
                    ' at its first colon.
                    Values = Reader2.InnerText.Split(CChar(":"))
                    ' Text with fewer than two colons leaves Values too short. The index error
                    ' that follows is caught and resets the file.
                    table_dispatched_columns.Rows.Add(Values(0), Values(1), Values(2), Reader2.Name)
                Next
                ' As with Group_Colors, the shared table is swapped in only after every row has
                ' been added.
                _Dispatched_Officer_Columns = table_dispatched_columns
            Else
                ' Default_Theme is True whenever the current values came from a theme file. It is
                ' False only after the user's file was read to the end without an error.
                _Default_Theme = True
                ' A user with no file gets the Default theme in memory only. A file is created the
                ' next time Save_User_Settings runs.
                Initilize_Theme("Default")
            End If
        Catch ex As Exception
            ' Any failure in the block above ends up here, whether a missing element, a
            ' non-numeric colour, a non-Boolean spelling flag or a short Dispatched_Officers
            ' entry. Fields assigned before the failure keep values from the file until
            ' Initilize_Theme overwrites them below.
            If MessageBox.Show("There is an issue with your user settings file.  This file will be reset to the default values.", "XML Error", MessageBoxButtons.OK) = Windows.Forms.DialogResult.OK Then
                ' This resets the Visual Basic Err object, which the Catch filled with the caught
                ' exception.
                Err.Clear()
                ' The damaged file is removed so the next load takes the no-file branch and does
                ' not show this message again. The Default theme is not written to disk at this
                ' point.
                System.IO.File.Delete(Application.StartupPath & "\Settings\Users\" & UserID & ".xml")
                ' Initilize_Theme sets this flag again on entry, so it stays True even if the
                ' theme load then throws.
                _Default_Theme = True
                ' Initilize_Theme has no Try of its own, so a missing or unreadable Default.xml
                ' propagates out of this Catch to the caller.
                Initilize_Theme("Default")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes every preference to the active user's file, using the exact element order that
    ''' Load_User_Settings reads by position. Group_Colors and Dispatched_Officer_Columns must
    ''' already be filled by a load or a theme; otherwise the loops below throw a
    ''' NullReferenceException. Nothing here catches I/O errors.
    ''' </summary>
    Public Shared Sub Save_User_Settings()
        'Set UserID and Path
        Dim UserID As Int32 = GlobalSettings.Authentication.ActiveUser.Id
        ' Creating the writer replaces any existing file for this user at once, before any content
        ' is written.
        Dim Writer As New XmlTextWriter(Application.StartupPath & "\Settings\Users\" & UserID & ".xml", Nothing)
        ' Every write below goes to the same writer. The element nesting has to balance exactly,
        ' or later sections land inside the wrong parent and the loader's positions shift.
        With Writer
            ' The indentation settings affect only the file's appearance. The loader's positions
            ' are unaffected because XmlDocument drops the whitespace they add.
            .Indentation = 4
            .IndentChar = " "c
            ' The indentation adds whitespace-only text. XmlDocument.Load drops it by default, so
            ' it does not shift the child positions the loader relies on.
            .Formatting = Formatting.Indented
            ' The writer was created with a Nothing encoding, so the output is UTF-8 and the XML
            ' declaration has no encoding attribute.
            .WriteStartDocument()
            ' This comment sits before the root element, outside every element the loader indexes,
            ' so it moves no positions.
            .WriteComment("User Settings for User: " & UserID)
            ' The loader never checks the root name. It finds each section by tag name anywhere
            ' under this root.
            .WriteStartElement("User_Settings")
            'Applications Column Data
            .WriteStartElement("Active_Security_Calls")
            .WriteStartElement("Column_Data")
            ' Each column element gets exactly three children, Visibility, Order and Size, in that
            ' order, matching the loader's indexes 0, 1 and 2.
            .WriteStartElement("Priority")
            ' WriteElementString escapes characters such as & and < in the text, so whatever a
            ' property holds is written as well-formed XML and reads back unchanged as InnerText.
            .WriteElementString("Visibility", _Active_Security_Call_Column_Priority_Visibility)
            .WriteElementString("Order", _Active_Security_Call_Column_Priority_Order)
            .WriteElementString("Size", _Active_Security_Call_Column_Priority_Size)
            .WriteEndElement()
            ' CallStatus has to stay second in the active list, because the loader reads it from
            ' position 1.
            .WriteStartElement("CallStatus")
            .WriteElementString("Visibility", _Active_Security_Call_Column_CallStatus_Visibility)
            .WriteElementString("Order", _Active_Security_Call_Column_CallStatus_Order)
            .WriteElementString("Size", _Active_Security_Call_Column_CallStatus_Size)
            .WriteEndElement()
            .WriteStartElement("CallType")
            .WriteElementString("Visibility", _Active_Security_Call_Column_CallType_Visibility)
            .WriteElementString("Order", _Active_Security_Call_Column_CallType_Order)
            .WriteElementString("Size", _Active_Security_Call_Column_CallType_Size)
            .WriteEndElement()
            ' DispatchedOfficer is written fourth, at position 3. Inserting a column before it
            ' would shift every later active column by one.
            .WriteStartElement("DispatchedOfficer")
            .WriteElementString("Visibility", _Active_Security_Call_Column_DispatchedOfficer_Visibility)
            .WriteElementString("Order", _Active_Security_Call_Column_DispatchedOfficer_Order)
            .WriteElementString("Size", _Active_Security_Call_Column_DispatchedOfficer_Size)
            .WriteEndElement()
            .WriteStartElement("DispatchGroup")
            .WriteElementString("Visibility", _Active_Security_Call_Column_DispatchGroup_Visibility)
            .WriteElementString("Order", _Active_Security_Call_Column_DispatchGroup_Order)
            .WriteElementString("Size", _Active_Security_Call_Column_DispatchGroup_Size)
            .WriteEndElement()
            .WriteStartElement("Location")
            .WriteElementString("Visibility", _Active_Security_Call_Column_Location_Visibility)
            .WriteElementString("Order", _Active_Security_Call_Column_Location_Order)
            .WriteElementString("Size", _Active_Security_Call_Column_Location_Size)
            .WriteEndElement()
            .WriteStartElement("SpecificLocation")
            .WriteElementString("Visibility", _Active_Security_Call_Column_SpecificLocation_Visibility)
            .WriteElementString("Order", _Active_Security_Call_Column_SpecificLocation_Order)
            .WriteElementString("Size", _Active_Security_Call_Column_SpecificLocation_Size)
            .WriteEndElement()
            .WriteStartElement("DispatchTime")
            .WriteElementString("Visibility", _Active_Security_Call_Column_DispatchTime_Visibility)
            .WriteElementString("Order", _Active_Security_Call_Column_DispatchTime_Order)
            .WriteElementString("Size", _Active_Security_Call_Column_DispatchTime_Size)
            .WriteEndElement()
            ' DispatchNumber, at position 8, exists only in the active list.
            .WriteStartElement("DispatchNumber")
            .WriteElementString("Visibility", _Active_Security_Call_Column_DispatchNumber_Visibility)
            .WriteElementString("Order", _Active_Security_Call_Column_DispatchNumber_Order)
            .WriteElementString("Size", _Active_Security_Call_Column_DispatchNumber_Size)
            .WriteEndElement()
            .WriteStartElement("CurrentEditor")
            .WriteElementString("Visibility", _Active_Security_Call_Column_CurrentEditor_Visibility)
            .WriteElementString("Order", _Active_Security_Call_Column_CurrentEditor_Order)
            .WriteElementString("Size", _Active_Security_Call_Column_CurrentEditor_Size)
            .WriteEndElement()
            ' DispatchGroupID, CallID and Color are always written hidden, with Order 10, 11 and
            ' 12 and Size 50. Changes to their properties are never saved.
            .WriteStartElement("DispatchGroupID")
            ' A string literal is written here. In the dispatched and available lists the same
            ' slot is filled with the Boolean False, which produces the same text.
            .WriteElementString("Visibility", "False")
            ' Numeric and Boolean literals passed here are converted to text, so the file holds
            ' "10" and "False", which match what the loader and CBool expect.
            .WriteElementString("Order", 10)
            .WriteElementString("Size", 50)
            .WriteEndElement()
            .WriteStartElement("CallID")
            .WriteElementString("Visibility", "False")
            .WriteElementString("Order", 11)
            .WriteElementString("Size", 50)
            .WriteEndElement()
            .WriteStartElement("Color")
            .WriteElementString("Visibility", "False")
            .WriteElementString("Order", 12)
            .WriteElementString("Size", 50)
            .WriteEndElement()
            ' Closes Column_Data. The six colour elements that follow become children 1 to 6 of
            ' Active_Security_Calls, which is where the loader looks for them.
            .WriteEndElement()
            ' ToArgb gives a signed Int32, for example -1 for opaque white, and it is written as
            ' decimal text that CInt reads back.
            .WriteElementString("Background_Color", _Active_Security_Background_Color.ToArgb)
            ' As in the other colour blocks, the element names are descriptive only. The loader
            ' relies on this being the second colour, child 2 of the section.
            .WriteElementString("Font_Color", _Active_Security_Font_Color.ToArgb)
            .WriteElementString("List_Background_Color", _Active_Security_List_Background_Color.ToArgb)
            .WriteElementString("List_Font_Color", _Active_Security_List_Font_Color.ToArgb)
            .WriteElementString("Alternating_List_Background_Color", _Active_Security_Alternating_List_Background_Color.ToArgb)
            .WriteElementString("Alternating_List_Font_Color", _Active_Security_Alternating_List_Font_Color.ToArgb)
            ' Closes Active_Security_Calls. Every section after this one is a sibling under
            ' User_Settings.
            .WriteEndElement()
            ' The pending section repeats the active layout with eleven columns, no CallStatus or
            ' DispatchNumber, and TimeOnHold at position 6.
            .WriteStartElement("Pending_Security_Calls")
            .WriteStartElement("Column_Data")
            .WriteStartElement("Priority")
            .WriteElementString("Visibility", _Pending_Security_Call_Column_Priority_Visibility)
            .WriteElementString("Order", _Pending_Security_Call_Column_Priority_Order)
            .WriteElementString("Size", _Pending_Security_Call_Column_Priority_Size)
            .WriteEndElement()
            .WriteStartElement("CallType")
            .WriteElementString("Visibility", _Pending_Security_Call_Column_CallType_Visibility)
            .WriteElementString("Order", _Pending_Security_Call_Column_CallType_Order)
            .WriteElementString("Size", _Pending_Security_Call_Column_CallType_Size)
            .WriteEndElement()
            .WriteStartElement("DispatchGroup")
            .WriteElementString("Visibility", _Pending_Security_Call_Column_DispatchGroup_Visibility)
            .WriteElementString("Order", _Pending_Security_Call_Column_DispatchGroup_Order)
            .WriteElementString("Size", _Pending_Security_Call_Column_DispatchGroup_Size)
            .WriteEndElement()
            .WriteStartElement("Location")
            .WriteElementString("Visibility", _Pending_Security_Call_Column_Location_Visibility)
            .WriteElementString("Order", _Pending_Security_Call_Column_Location_Order)
            .WriteElementString("Size", _Pending_Security_Call_Column_Location_Size)
            .WriteEndElement()
            .WriteStartElement("SpecificLocation")
            .WriteElementString("Visibility", _Pending_Security_Call_Column_SpecificLocation_Visibility)
            .WriteElementString("Order", _Pending_Security_Call_Column_SpecificLocation_Order)
            .WriteElementString("Size", _Pending_Security_Call_Column_SpecificLocation_Size)
            .WriteEndElement()
            .WriteStartElement("DispatchTime")
            .WriteElementString("Visibility", _Pending_Security_Call_Column_DispatchTime_Visibility)
            .WriteElementString("Order", _Pending_Security_Call_Column_DispatchTime_Order)
            .WriteElementString("Size", _Pending_Security_Call_Column_DispatchTime_Size)
            .WriteEndElement()
            ' TimeOnHold must stay at position 6, where the loader expects it.
            .WriteStartElement("TimeOnHold")
            .WriteElementString("Visibility", _Pending_Security_Call_Column_TimeOnHold_Visibility)
            .WriteElementString("Order", _Pending_Security_Call_Column_TimeOnHold_Order)
            .WriteElementString("Size", _Pending_Security_Call_Column_TimeOnHold_Size)
            .WriteEndElement()
            .WriteStartElement("CurrentEditor")
            .WriteElementString("Visibility", _Pending_Security_Call_Column_CurrentEditor_Visibility)
            .WriteElementString("Order", _Pending_Security_Call_Column_CurrentEditor_Order)
            .WriteElementString("Size", _Pending_Security_Call_Column_CurrentEditor_Size)
            .WriteEndElement()
            ' In the pending list these three are fixed as well: always hidden, Order 7, 8 and 9,
            ' Size 50.
            .WriteStartElement("DispatchGroupID")
            .WriteElementString("Visibility", "False")
            .WriteElementString("Order", 7)
            .WriteElementString("Size", 50)
            .WriteEndElement()
            .WriteStartElement("CallID")
            .WriteElementString("Visibility", "False")
            .WriteElementString("Order", 8)
            .WriteElementString("Size", 50)
            .WriteEndElement()
            .WriteStartElement("Color")
            .WriteElementString("Visibility", "False")
            .WriteElementString("Order", 9)
            .WriteElementString("Size", 50)
            .WriteEndElement()
            ' Closes the pending Column_Data, so the colours below become children 1 to 6 of
            ' Pending_Security_Calls.
            .WriteEndElement()
            .WriteElementString("Background_Color", _Pending_Security_Background_Color.ToArgb)
            .WriteElementString("Font_Color", _Pending_Security_Font_Color.ToArgb)
            .WriteElementString("List_Background_Color", _Pending_Security_List_Background_Color.ToArgb)
            .WriteElementString("List_Font_Color", _Pending_Security_List_Font_Color.ToArgb)
            .WriteElementString("Alternating_List_Background_Color", _Pending_Security_Alternating_List_Background_Color.ToArgb)
            .WriteElementString("Alternating_List_Font_Color", _Pending_Security_Alternating_List_Font_Color.ToArgb)
            ' Closes Pending_Security_Calls.
            .WriteEndElement()
            ' No Column_Data is written here, so the first colour is child 0, which matches the
            ' loader's indexes 0 to 5.
            .WriteStartElement("Historical_Security_Calls")
            ' The _History_ backing fields are written directly, so they hold whatever the
            ' Historical_ properties last set.
            .WriteElementString("Background_Color", _History_Security_Background_Color.ToArgb)
            .WriteElementString("Font_Color", _History_Security_Font_Color.ToArgb)
            .WriteElementString("List_Background_Color", _History_Security_List_Background_Color.ToArgb)
            .WriteElementString("List_Font_Color", _History_Security_List_Font_Color.ToArgb)
            .WriteElementString("Alternating_List_Background_Color", _History_Security_Alternating_List_Background_Color.ToArgb)
            .WriteElementString("Alternating_List_Font_Color", _History_Security_Alternating_List_Font_Color.ToArgb)
            .WriteEndElement()
            ' This section holds only the column layout. The per-column "Index:Show:Name" data is
            ' written later under Dispatched_Officers.
            .WriteStartElement("Dispatched_Officer_List")
            .WriteStartElement("Column_Data")
            ' The officer-key column is always written hidden with Order 9 and Size 50, whatever
            ' its properties hold. The element name differs from the loader's field name, but the
            ' loader reads position 0 only.
            .WriteStartElement("DispatchedOfficerKey")
            ' A Boolean False is passed where text is expected, and Visual Basic converts it to
            ' "False", the same text that a string literal gives.
            .WriteElementString("Visibility", False)
            .WriteElementString("Order", 9)
            .WriteElementString("Size", 50)
            .WriteEndElement()
            ' Rank and the eight columns after it are written from their properties, in the order
            ' the loader reads positions 1 to 9.
            .WriteStartElement("Rank")
            .WriteElementString("Visibility", _Dispatched_Officer_Column_Rank_Visibility)
            .WriteElementString("Order", _Dispatched_Officer_Column_Rank_Order)
            .WriteElementString("Size", _Dispatched_Officer_Column_Rank_Size)
            .WriteEndElement()
            .WriteStartElement("ID")
            .WriteElementString("Visibility", _Dispatched_Officer_Column_ID_Visibility)
            .WriteElementString("Order", _Dispatched_Officer_Column_ID_Order)
            .WriteElementString("Size", _Dispatched_Officer_Column_ID_Size)
            .WriteEndElement()
            .WriteStartElement("AKA")
            .WriteElementString("Visibility", _Dispatched_Officer_Column_AKA_Visibility)
            .WriteElementString("Order", _Dispatched_Officer_Column_AKA_Order)
            .WriteElementString("Size", _Dispatched_Officer_Column_AKA_Size)
            .WriteEndElement()
            .WriteStartElement("Dispatched")
            .WriteElementString("Visibility", _Dispatched_Officer_Column_Dispatched_Visibility)
            .WriteElementString("Order", _Dispatched_Officer_Column_Dispatched_Order)
            .WriteElementString("Size", _Dispatched_Officer_Column_Dispatched_Size)
            .WriteEndElement()
            .WriteStartElement("EnRte")
            .WriteElementString("Visibility", _Dispatched_Officer_Column_EnRte_Visibility)
            .WriteElementString("Order", _Dispatched_Officer_Column_EnRte_Order)
            .WriteElementString("Size", _Dispatched_Officer_Column_EnRte_Size)
            .WriteEndElement()
            .WriteStartElement("Arrived")
            .WriteElementString("Visibility", _Dispatched_Officer_Column_Arrived_Visibility)
            .WriteElementString("Order", _Dispatched_Officer_Column_Arrived_Order)
            .WriteElementString("Size", _Dispatched_Officer_Column_Arrived_Size)
            .WriteEndElement()
            .WriteStartElement("Cleared")
            .WriteElementString("Visibility", _Dispatched_Officer_Column_Cleared_Visibility)
            .WriteElementString("Order", _Dispatched_Officer_Column_Cleared_Order)
            .WriteElementString("Size", _Dispatched_Officer_Column_Cleared_Size)
            .WriteEndElement()
            .WriteStartElement("Disposition")
            .WriteElementString("Visibility", _Dispatched_Officer_Column_Disposition_Visibility)
            .WriteElementString("Order", _Dispatched_Officer_Column_Disposition_Order)
            .WriteElementString("Size", _Dispatched_Officer_Column_Disposition_Size)
            .WriteEndElement()
            .WriteStartElement("Activity")
            .WriteElementString("Visibility", _Dispatched_Officer_Column_Activity_Visibility)
            .WriteElementString("Order", _Dispatched_Officer_Column_Activity_Order)
            .WriteElementString("Size", _Dispatched_Officer_Column_Activity_Size)
            .WriteEndElement()
            .WriteEndElement()
            ' The two end tags close Column_Data and then Dispatched_Officer_List.
            .WriteEndElement()
            'End
            .WriteStartElement("Available_Officer_List")
            .WriteStartElement("Column_Data")
            ' OfficerId is always written hidden, with Order 0 and Size 50.
            .WriteStartElement("OfficerId")
            .WriteElementString("Visibility", False)
            ' Order is written as 0 for OfficerId, while Badge and the columns after it use their
            ' stored Order text.
            .WriteElementString("Order", 0)
            .WriteElementString("Size", 50)
            .WriteEndElement()
            .WriteStartElement("Badge")
            .WriteElementString("Visibility", _Available_Officer_Column_Badge_Visibility)
            .WriteElementString("Order", _Available_Officer_Column_Badge_Order)
            .WriteElementString("Size", _Available_Officer_Column_Badge_Size)
            .WriteEndElement()
            .WriteStartElement("AKA")
            .WriteElementString("Visibility", _Available_Officer_Column_AKA_Visibility)
            .WriteElementString("Order", _Available_Officer_Column_AKA_Order)
            .WriteElementString("Size", _Available_Officer_Column_AKA_Size)
            .WriteEndElement()
            ' The element is named FirstName. The loader reads position 3 into the First_Name
            ' fields without looking at the name.
            .WriteStartElement("FirstName")
            .WriteElementString("Visibility", _Available_Officer_Column_First_Name_Visibility)
            .WriteElementString("Order", _Available_Officer_Column_First_Name_Order)
            .WriteElementString("Size", _Available_Officer_Column_First_Name_Size)
            .WriteEndElement()
            .WriteStartElement("LastName")
            .WriteElementString("Visibility", _Available_Officer_Column_Last_Name_Visibility)
            .WriteElementString("Order", _Available_Officer_Column_Last_Name_Order)
            .WriteElementString("Size", _Available_Officer_Column_Last_Name_Size)
            .WriteEndElement()
            .WriteStartElement("AreaBeatSector")
            .WriteElementString("Visibility", _Available_Officer_Column_AreaBeatSector_Visibility)
            .WriteElementString("Order", _Available_Officer_Column_AreaBeatSector_Order)
            .WriteElementString("Size", _Available_Officer_Column_AreaBeatSector_Size)
            .WriteEndElement()
            ' Group and Status are always written hidden, with Order 6 and 7 and Size 50, so edits
            ' to those properties are not kept.
            .WriteStartElement("Group")
            .WriteElementString("Visibility", False)
            .WriteElementString("Order", 6)
            .WriteElementString("Size", 50)
            .WriteEndElement()
            .WriteStartElement("Status")
            .WriteElementString("Visibility", False)
            .WriteElementString("Order", 7)
            .WriteElementString("Size", 50)
            .WriteEndElement()
            ' Closes Column_Data; the next end tag closes Available_Officer_List.
            .WriteEndElement()
            .WriteEndElement()
            ' The simple colour sections below have no Column_Data, so their values start at child
            ' 0.
            .WriteStartElement("Toolbar")
            ' Element names in these colour blocks do not need to match anything, because the
            ' loader reads only their positions.
            .WriteElementString("Back_Color", _Toolbar_Background_Color.ToArgb)
            .WriteElementString("Font_Color", _Toolbar_Font_Color.ToArgb)
            .WriteEndElement()
            ' Fore is written before back, which keeps the loader's child 0 and child 1 reads
            ' correct.
            .WriteStartElement("Clock")
            .WriteElementString("Clock_Fore_Color", _Clock_Fore_Color.ToArgb)
            .WriteElementString("Clock_Back_Color", _Clock_Back_Color.ToArgb)
            .WriteEndElement()
            ' The four available-officer colours, in the order the loader reads them, 0 to 3.
            .WriteStartElement("Available_Officers")
            .WriteElementString("Available_Officers_Background_Color", _Available_Officers_Background_Color.ToArgb)
            .WriteElementString("Available_Officers_Default_Font_Color", _Available_Officers_Default_Font_Color.ToArgb)
            .WriteElementString("Available_Officers_Available_Font_Color", _Available_Officers_Available_Font_Color.ToArgb)
            .WriteElementString("Available_Officers_Dispatched_Font_Color", _Available_Officers_Dispatched_Font_Color.ToArgb)
            .WriteEndElement()
            ' Active_Call holds seven children. Changing their order would make CInt read a colour
            ' as the font size or the other way round, with no error as long as the text is
            ' numeric.
            .WriteStartElement("Active_Call")
            .WriteElementString("Call_Background_Color", _Call_Background_Color.ToArgb)
            .WriteElementString("Call_Font_Color", _Call_Font_Color.ToArgb)
            ' Written between two colours, at position 2 of Active_Call, where the loader reads it
            ' with CInt.
            .WriteElementString("Font_Size_Notes", _Font_Size_Notes)
            .WriteElementString("Notes_Background_Color", _Notes_Background_Color.ToArgb)
            .WriteElementString("Notes_Font_Color", _Notes_Font_Color.ToArgb)
            .WriteElementString("Call_Control_Background_Color", _Call_Control_Background_Color.ToArgb)
            .WriteElementString("Call_Control_Font_Color", _Call_Control_Font_Color.ToArgb)
            .WriteEndElement()
            ' The six list colours come first and the two divider integers after them. The
            ' loader's indexes 0 to 7 depend on this order.
            .WriteStartElement("Application")
            .WriteElementString("List_Header_Background_Color", _List_Header_Background_Color.ToArgb)
            .WriteElementString("List_Header_Font_Color", _List_Header_Font_Color.ToArgb)
            .WriteElementString("List_Selection_Background_Color", _List_Selection_Background_Color.ToArgb)
            .WriteElementString("List_Selection_Font_Color", _List_Selection_Font_Color.ToArgb)
            .WriteElementString("List_Active_Call_Background_Color", _List_Active_Call_Background_Color.ToArgb)
            .WriteElementString("List_Active_Call_Font_Color", _List_Active_Call_Font_Color.ToArgb)
            ' Divider positions must stay at positions 6 and 7 of Application, after the six
            ' colours.
            .WriteElementString("Vertical_Divider_Position", _Vertical_Divider_Position)
            .WriteElementString("Horizontal_Divider_Position", _Horizontal_Divider_Position)
            .WriteEndElement()
            ' Five flags, then the dictionary, at positions 0 to 5 of Spelling.
            .WriteStartElement("Spelling")
            ' CStr on a Boolean gives "True" or "False", which CBool reads back on load.
            .WriteElementString("SpellingAutoCheck", CStr(_SpellingAutoCheck))
            .WriteElementString("SpellingIgnoreCap", CStr(_SpellingIgnoreCap))
            .WriteElementString("SpellingIgnoreURL", CStr(_SpellingIgnoreURL))
            .WriteElementString("SpellingDigits", CStr(_SpellingDigits))
            .WriteElementString("SpellingUseCustom", CStr(_SpellingUseCustom))
            ' Written as raw text. The writer escapes any markup characters, so the loader gets
            ' the same string back.
            .WriteElementString("SpellingDictionary", _SpellingDictionary)
            .WriteEndElement()
            ' Rows are written in table order, so the reloaded table keeps the same row order.
            .WriteStartElement("Group_Colors")
            ' Each group id becomes an element name and its colour becomes the text. The loader
            ' rebuilds Group_ID from the element name, so the id must be written and read back
            ' unchanged.
            For Each R As Data.DataRow In _Group_Colors.Rows
                ' ToString is applied to both cells. Column 0 becomes the element name exactly as
                ' it stands, and column 1 becomes the text.
                .WriteElementString(R.Item(0).ToString, R.Item(1).ToString)
            Next
            .WriteEndElement()
            ' Everything written here comes from Dispatched_Officer_Columns, not from the
            ' Dispatched_Officer_Column_ properties saved above.
            .WriteStartElement("Dispatched_Officers")
            ' Writes "Index:Show:Name" under an element named by DBID. For example, a row (3,
            ' True, "Rank", "Rank") becomes <Rank>3:True:Rank</Rank>, which is the layout the
            ' loader splits on ':'.
            For Each R As Data.DataRow In _Dispatched_Officer_Columns.Rows
                ' ToString gives the same text whether the row came from the typed table of
                ' Load_User_Settings or the String table of Initilize_Theme. An Int32 3 and the
                ' text "3" both write "3", and Boolean True and the text "True" both write "True".
                .WriteElementString(R.Item(3).ToString, R.Item(0).ToString & ":" & R.Item(1).ToString & ":" & R.Item(2).ToString)
            Next
            .WriteEndElement()
            ' Closes User_Settings, the root, so every section is balanced before Flush.
            .WriteEndElement()
        End With
        ' Flush pushes out buffered output before Close releases the file.
        Writer.Flush()
        Writer.Close()
    End Sub
    ''' <summary>
    ''' Replaces every preference with the values from a stock theme file. It does not save them, so
    ''' the user's file is unchanged until Save_User_Settings runs.
    ''' </summary>
    Public Shared Sub Initilize_Theme(ByVal Theme As String)
        'Load document
        _Default_Theme = True
        ' The theme document gets the same XmlDocument treatment as a user file. Whitespace-only
        ' text is dropped, so indentation in a theme file does not move positions.
        Dim doc As XmlDocument = New XmlDocument
        ' No external DTD or entity references are resolved when the theme file loads.
        doc.XmlResolver = Nothing
        ' Theme must be one of the six names below. Any other value matches no Case, leaves doc
        ' empty, and the first lookup below then fails with a NullReferenceException.
        Select Case Theme
            Case "Default"
                ' Theme files live under Settings\Themes, apart from the per-user files under
                ' Settings\Users. Loading a theme never touches a user file.
                doc.Load(Application.StartupPath & "\Settings\Themes\Default.xml")
            Case "OutlookBlue"
                doc.Load(Application.StartupPath & "\Settings\Themes\OutlookBlue.xml")
            Case "Sand"
                doc.Load(Application.StartupPath & "\Settings\Themes\Sand.xml")
            Case "SteelMint"
                doc.Load(Application.StartupPath & "\Settings\Themes\SteelMint.xml")
            Case "Khaki"
                doc.Load(Application.StartupPath & "\Settings\Themes\Khaki.xml")
            Case "Night"
                doc.Load(Application.StartupPath & "\Settings\Themes\Night.xml")
        End Select
        Dim UserID As Int32 = GlobalSettings.Authentication.ActiveUser.Id
        Dim dispatched_officers As XmlNodeList
        Dim available_officers As XmlNodeList
        Dim active_security_call As XmlNodeList
        Dim application_settings As XmlNodeList
        Dim dispatched_call As XmlNodeList
        Dim toolbar As XmlNodeList
        Dim group_color_nodes As XmlNodeList
        Dim spelling As XmlNodeList
        Dim dispatched_officer_column_nodes As XmlNodeList
        Dim active_call As XmlNodeList
        Dim notes As XmlNodeList
        Dim pending_call As XmlNodeList
        Dim Reader As XmlNode
        Dim Reader2 As XmlNode
        Dim dispatched_column As XmlNodeList
        Dim available_column As XmlNodeList
        Dim clock As XmlNodeList
        'Applications Column Data
        active_security_call = doc.GetElementsByTagName("Active_Security_Calls")
        ' Without a Try, the first missing element or bad number throws to the caller. The fields
        ' assigned before that point keep their theme values, and the rest keep their previous
        ' values.
        _Active_Security_Call_Column_Priority_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(0).InnerText
        _Active_Security_Call_Column_Priority_Order = active_security_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(1).InnerText
        _Active_Security_Call_Column_Priority_Size = active_security_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(2).InnerText
        _Active_Security_Call_Column_CallStatus_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(0).InnerText
        _Active_Security_Call_Column_CallStatus_Order = active_security_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(1).InnerText
        _Active_Security_Call_Column_CallStatus_Size = active_security_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(2).InnerText
        _Active_Security_Call_Column_CallType_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(0).InnerText
        _Active_Security_Call_Column_CallType_Order = active_security_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(1).InnerText
        _Active_Security_Call_Column_CallType_Size = active_security_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(2).InnerText
        _Active_Security_Call_Column_DispatchedOfficer_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(0).InnerText
        _Active_Security_Call_Column_DispatchedOfficer_Order = active_security_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(1).InnerText
        _Active_Security_Call_Column_DispatchedOfficer_Size = active_security_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(2).InnerText
        _Active_Security_Call_Column_DispatchGroup_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(0).InnerText
        _Active_Security_Call_Column_DispatchGroup_Order = active_security_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(1).InnerText
        _Active_Security_Call_Column_DispatchGroup_Size = active_security_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(2).InnerText
        _Active_Security_Call_Column_Location_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(0).InnerText
        _Active_Security_Call_Column_Location_Order = active_security_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(1).InnerText
        _Active_Security_Call_Column_Location_Size = active_security_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(2).InnerText
        _Active_Security_Call_Column_SpecificLocation_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(0).InnerText
        _Active_Security_Call_Column_SpecificLocation_Order = active_security_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(1).InnerText
        _Active_Security_Call_Column_SpecificLocation_Size = active_security_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(2).InnerText
        _Active_Security_Call_Column_DispatchTime_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(0).InnerText
        _Active_Security_Call_Column_DispatchTime_Order = active_security_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(1).InnerText
        _Active_Security_Call_Column_DispatchTime_Size = active_security_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(2).InnerText
        _Active_Security_Call_Column_DispatchNumber_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(0).InnerText
        _Active_Security_Call_Column_DispatchNumber_Order = active_security_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(1).InnerText
        _Active_Security_Call_Column_DispatchNumber_Size = active_security_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(2).InnerText
        _Active_Security_Call_Column_CurrentEditor_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(0).InnerText
        _Active_Security_Call_Column_CurrentEditor_Order = active_security_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(1).InnerText
        _Active_Security_Call_Column_CurrentEditor_Size = active_security_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(2).InnerText
        ' For DispatchGroupID, CallID and Color, the values are taken from the theme file as it
        ' stands. The next Save_User_Settings replaces them with its fixed False, 10 to 12 and 50.
        _Active_Security_Call_Column_DispatchGroupID_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(0).InnerText
        _Active_Security_Call_Column_DispatchGroupID_Order = active_security_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(1).InnerText
        _Active_Security_Call_Column_DispatchGroupID_Size = active_security_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(2).InnerText
        _Active_Security_Call_Column_CallID_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(11).ChildNodes(0).InnerText
        _Active_Security_Call_Column_CallID_Order = active_security_call(0).ChildNodes(0).ChildNodes(11).ChildNodes(1).InnerText
        _Active_Security_Call_Column_CallID_Size = active_security_call(0).ChildNodes(0).ChildNodes(11).ChildNodes(2).InnerText
        _Active_Security_Call_Column_Color_Visibility = active_security_call(0).ChildNodes(0).ChildNodes(12).ChildNodes(0).InnerText
        _Active_Security_Call_Column_Color_Order = active_security_call(0).ChildNodes(0).ChildNodes(12).ChildNodes(1).InnerText
        _Active_Security_Call_Column_Color_Size = active_security_call(0).ChildNodes(0).ChildNodes(12).ChildNodes(2).InnerText
        ' As in Load_User_Settings, the active colours are read through each element's text child,
        ' at children 1 to 6.
        _Active_Security_Background_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(1).ChildNodes(0).InnerText))
        _Active_Security_Font_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(2).ChildNodes(0).InnerText))
        _Active_Security_List_Background_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(3).ChildNodes(0).InnerText))
        _Active_Security_List_Font_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(4).ChildNodes(0).InnerText))
        _Active_Security_Alternating_List_Background_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(5).ChildNodes(0).InnerText))
        _Active_Security_Alternating_List_Font_Color = Color.FromArgb(CInt(active_security_call(0).ChildNodes(6).ChildNodes(0).InnerText))
        ' The pending block reads the same eleven positions as Load_User_Settings, with TimeOnHold
        ' at 6.
        pending_call = doc.GetElementsByTagName("Pending_Security_Calls")
        _Pending_Security_Call_Column_Priority_Visibility = pending_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_Priority_Order = pending_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_Priority_Size = pending_call(0).ChildNodes(0).ChildNodes(0).ChildNodes(2).InnerText
        _Pending_Security_Call_Column_CallType_Visibility = pending_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_CallType_Order = pending_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_CallType_Size = pending_call(0).ChildNodes(0).ChildNodes(1).ChildNodes(2).InnerText
        _Pending_Security_Call_Column_DispatchGroup_Visibility = pending_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_DispatchGroup_Order = pending_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_DispatchGroup_Size = pending_call(0).ChildNodes(0).ChildNodes(2).ChildNodes(2).InnerText
        _Pending_Security_Call_Column_Location_Visibility = pending_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_Location_Order = pending_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_Location_Size = pending_call(0).ChildNodes(0).ChildNodes(3).ChildNodes(2).InnerText
        _Pending_Security_Call_Column_SpecificLocation_Visibility = pending_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_SpecificLocation_Order = pending_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_SpecificLocation_Size = pending_call(0).ChildNodes(0).ChildNodes(4).ChildNodes(2).InnerText
        _Pending_Security_Call_Column_DispatchTime_Visibility = pending_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_DispatchTime_Order = pending_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_DispatchTime_Size = pending_call(0).ChildNodes(0).ChildNodes(5).ChildNodes(2).InnerText
        _Pending_Security_Call_Column_TimeOnHold_Visibility = pending_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_TimeOnHold_Order = pending_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_TimeOnHold_Size = pending_call(0).ChildNodes(0).ChildNodes(6).ChildNodes(2).InnerText
        _Pending_Security_Call_Column_CurrentEditor_Visibility = pending_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_CurrentEditor_Order = pending_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_CurrentEditor_Size = pending_call(0).ChildNodes(0).ChildNodes(7).ChildNodes(2).InnerText
        ' The theme's own values are read here for the pending DispatchGroupID, CallID and Color
        ' columns. A save then overwrites them with Order 7 to 9.
        _Pending_Security_Call_Column_DispatchGroupID_Visibility = pending_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_DispatchGroupID_Order = pending_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_DispatchGroupID_Size = pending_call(0).ChildNodes(0).ChildNodes(8).ChildNodes(2).InnerText
        _Pending_Security_Call_Column_CallID_Visibility = pending_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_CallID_Order = pending_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_CallID_Size = pending_call(0).ChildNodes(0).ChildNodes(9).ChildNodes(2).InnerText
        _Pending_Security_Call_Column_Color_Visibility = pending_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(0).InnerText
        _Pending_Security_Call_Column_Color_Order = pending_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(1).InnerText
        _Pending_Security_Call_Column_Color_Size = pending_call(0).ChildNodes(0).ChildNodes(10).ChildNodes(2).InnerText
        _Pending_Security_Background_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(1).InnerText))
        _Pending_Security_Font_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(2).InnerText))
        _Pending_Security_List_Background_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(3).InnerText))
        _Pending_Security_List_Font_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(4).InnerText))
        _Pending_Security_Alternating_List_Background_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(5).InnerText))
        _Pending_Security_Alternating_List_Font_Color = Color.FromArgb(CInt(pending_call(0).ChildNodes(6).InnerText))
        ' The theme's historical section has no Column_Data either, so children 0 to 5 are
        ' colours.
        Dim Historical_Security_Calls As XmlNodeList = doc.GetElementsByTagName("Historical_Security_Calls")
        _History_Security_Background_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(0).InnerText))
        _History_Security_Font_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(1).InnerText))
        _History_Security_List_Background_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(2).InnerText))
        _History_Security_List_Font_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(3).InnerText))
        _History_Security_Alternating_List_Background_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(4).InnerText))
        _History_Security_Alternating_List_Font_Color = Color.FromArgb(CInt(Historical_Security_Calls(0).ChildNodes(5).InnerText))
        ' The officer-key column at position 0 is read from the theme, though the save always
        ' writes False, 9 and 50 for it.
        dispatched_column = doc.GetElementsByTagName("Dispatched_Officer_List")
        _Dispatched_Officer_Column_OfficerKey_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(0).InnerText
        _Dispatched_Officer_Column_OfficerKey_Order = dispatched_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(1).InnerText
        _Dispatched_Officer_Column_OfficerKey_Size = dispatched_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(2).InnerText
        _Dispatched_Officer_Column_Rank_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(0).InnerText
        _Dispatched_Officer_Column_Rank_Order = dispatched_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(1).InnerText
        _Dispatched_Officer_Column_Rank_Size = dispatched_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(2).InnerText
        _Dispatched_Officer_Column_ID_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(0).InnerText
        _Dispatched_Officer_Column_ID_Order = dispatched_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(1).InnerText
        _Dispatched_Officer_Column_ID_Size = dispatched_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(2).InnerText
        _Dispatched_Officer_Column_AKA_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(0).InnerText
        _Dispatched_Officer_Column_AKA_Order = dispatched_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(1).InnerText
        _Dispatched_Officer_Column_AKA_Size = dispatched_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(2).InnerText
        _Dispatched_Officer_Column_Dispatched_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(0).InnerText
        _Dispatched_Officer_Column_Dispatched_Order = dispatched_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(1).InnerText
        _Dispatched_Officer_Column_Dispatched_Size = dispatched_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(2).InnerText
        _Dispatched_Officer_Column_EnRte_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(0).InnerText
        _Dispatched_Officer_Column_EnRte_Order = dispatched_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(1).InnerText
        _Dispatched_Officer_Column_EnRte_Size = dispatched_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(2).InnerText
        _Dispatched_Officer_Column_Arrived_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(0).InnerText
        _Dispatched_Officer_Column_Arrived_Order = dispatched_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(1).InnerText
        _Dispatched_Officer_Column_Arrived_Size = dispatched_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(2).InnerText
        _Dispatched_Officer_Column_Cleared_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(0).InnerText
        _Dispatched_Officer_Column_Cleared_Order = dispatched_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(1).InnerText
        _Dispatched_Officer_Column_Cleared_Size = dispatched_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(2).InnerText
        _Dispatched_Officer_Column_Disposition_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(8).ChildNodes(0).InnerText
        _Dispatched_Officer_Column_Disposition_Order = dispatched_column(0).ChildNodes(0).ChildNodes(8).ChildNodes(1).InnerText
        _Dispatched_Officer_Column_Disposition_Size = dispatched_column(0).ChildNodes(0).ChildNodes(8).ChildNodes(2).InnerText
        _Dispatched_Officer_Column_Activity_Visibility = dispatched_column(0).ChildNodes(0).ChildNodes(9).ChildNodes(0).InnerText
        _Dispatched_Officer_Column_Activity_Order = dispatched_column(0).ChildNodes(0).ChildNodes(9).ChildNodes(1).InnerText
        _Dispatched_Officer_Column_Activity_Size = dispatched_column(0).ChildNodes(0).ChildNodes(9).ChildNodes(2).InnerText
        ' The eight available-officer columns come from positions 0 to 7, as in
        ' Load_User_Settings.
        available_column = doc.GetElementsByTagName("Available_Officer_List")
        _Available_Officer_Column_OfficerId_Visibility = available_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(0).InnerText
        _Available_Officer_Column_OfficerId_Order = available_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(1).InnerText
        _Available_Officer_Column_OfficerId_Size = available_column(0).ChildNodes(0).ChildNodes(0).ChildNodes(2).InnerText
        _Available_Officer_Column_Badge_Visibility = available_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(0).InnerText
        _Available_Officer_Column_Badge_Order = available_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(1).InnerText
        _Available_Officer_Column_Badge_Size = available_column(0).ChildNodes(0).ChildNodes(1).ChildNodes(2).InnerText
        _Available_Officer_Column_AKA_Visibility = available_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(0).InnerText
        _Available_Officer_Column_AKA_Order = available_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(1).InnerText
        _Available_Officer_Column_AKA_Size = available_column(0).ChildNodes(0).ChildNodes(2).ChildNodes(2).InnerText
        _Available_Officer_Column_First_Name_Visibility = available_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(0).InnerText
        _Available_Officer_Column_First_Name_Order = available_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(1).InnerText
        _Available_Officer_Column_First_Name_Size = available_column(0).ChildNodes(0).ChildNodes(3).ChildNodes(2).InnerText
        _Available_Officer_Column_Last_Name_Visibility = available_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(0).InnerText
        _Available_Officer_Column_Last_Name_Order = available_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(1).InnerText
        _Available_Officer_Column_Last_Name_Size = available_column(0).ChildNodes(0).ChildNodes(4).ChildNodes(2).InnerText
        _Available_Officer_Column_AreaBeatSector_Visibility = available_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(0).InnerText
        _Available_Officer_Column_AreaBeatSector_Order = available_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(1).InnerText
        _Available_Officer_Column_AreaBeatSector_Size = available_column(0).ChildNodes(0).ChildNodes(5).ChildNodes(2).InnerText
        _Available_Officer_Column_Group_Visibility = available_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(0).InnerText
        _Available_Officer_Column_Group_Order = available_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(1).InnerText
        _Available_Officer_Column_Group_Size = available_column(0).ChildNodes(0).ChildNodes(6).ChildNodes(2).InnerText
        _Available_Officer_Column_Status_Visibility = available_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(0).InnerText
        _Available_Officer_Column_Status_Order = available_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(1).InnerText
        _Available_Officer_Column_Status_Size = available_column(0).ChildNodes(0).ChildNodes(7).ChildNodes(2).InnerText
        'TOOLBAR
        toolbar = doc.GetElementsByTagName("Toolbar")
        ' The theme's toolbar colours are children 0 and 1, ARGB integers as text.
        _Toolbar_Background_Color = Color.FromArgb(CInt(toolbar(0).ChildNodes(0).InnerText))
        _Toolbar_Font_Color = Color.FromArgb(CInt(toolbar(0).ChildNodes(1).InnerText))
        'CLOCK
        clock = doc.GetElementsByTagName("Clock")
        _Clock_Fore_Color = Color.FromArgb(CInt(clock(0).ChildNodes(0).InnerText))
        _Clock_Back_Color = Color.FromArgb(CInt(clock(0).ChildNodes(1).InnerText))
        'AVAILABLE OFFICER
        available_officers = doc.GetElementsByTagName("Available_Officers")
        _Available_Officers_Background_Color = Color.FromArgb(CInt(available_officers(0).ChildNodes(0).InnerText))
        _Available_Officers_Default_Font_Color = Color.FromArgb(CInt(available_officers(0).ChildNodes(1).InnerText))
        _Available_Officers_Available_Font_Color = Color.FromArgb(CInt(available_officers(0).ChildNodes(2).InnerText))
        _Available_Officers_Dispatched_Font_Color = Color.FromArgb(CInt(available_officers(0).ChildNodes(3).InnerText))
        'ACTIVE CALL - UNDOCKED
        active_call = doc.GetElementsByTagName("Active_Call")
        _Call_Background_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(0).InnerText))
        _Call_Font_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(1).InnerText))
        ' The theme's notes font size has to be a plain integer at position 2 of Active_Call, or
        ' CInt throws.
        _Font_Size_Notes = CInt(active_call(0).ChildNodes(2).InnerText)
        _Notes_Background_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(3).InnerText))
        _Notes_Font_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(4).InnerText))
        _Call_Control_Background_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(5).InnerText))
        _Call_Control_Font_Color = Color.FromArgb(CInt(active_call(0).ChildNodes(6).InnerText))
        'APPLICATION
        application_settings = doc.GetElementsByTagName("Application")
        _List_Header_Background_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(0).InnerText))
        _List_Header_Font_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(1).InnerText))
        _List_Selection_Background_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(2).InnerText))
        _List_Selection_Font_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(3).InnerText))
        _List_Active_Call_Background_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(4).InnerText))
        _List_Active_Call_Font_Color = Color.FromArgb(CInt(application_settings(0).ChildNodes(5).InnerText))
        ' The divider positions come from the theme too, so applying a theme also resets the
        ' splitter layout.
        _Vertical_Divider_Position = CInt(application_settings(0).ChildNodes(6).InnerText)
        _Horizontal_Divider_Position = CInt(application_settings(0).ChildNodes(7).InnerText)
        'SPELLING
        spelling = doc.GetElementsByTagName("Spelling")
        ' CBool accepts "True" and "False" text, as in Load_User_Settings. Other text throws to
        ' the caller, because there is no Catch here.
        _SpellingAutoCheck = CBool(spelling(0).ChildNodes(0).InnerText)
        _SpellingIgnoreCap = CBool(spelling(0).ChildNodes(1).InnerText)
        _SpellingIgnoreURL = CBool(spelling(0).ChildNodes(2).InnerText)
        _SpellingDigits = CBool(spelling(0).ChildNodes(3).InnerText)
        _SpellingUseCustom = CBool(spelling(0).ChildNodes(4).InnerText)
        _SpellingDictionary = spelling(0).ChildNodes(5).InnerText
        'GROUP COLORS
        Dim table_groupcolors As DataTable = New DataTable
        table_groupcolors.Columns.Add("Group_ID")
        table_groupcolors.Columns.Add("Color")
        group_color_nodes = doc.GetElementsByTagName("Group_Colors")
        ' Each element in the theme's Group_Colors becomes one row, with its name as Group_ID and
        ' its text as Color.
        For Each Reader In group_color_nodes(0).ChildNodes
            table_groupcolors.Rows.Add(Reader.Name, Reader.InnerText)
        Next
        _Group_Colors = table_groupcolors
        'DISPATCHED OFFICER COLUMNS
        Dim table_dispatched_columns As DataTable = New DataTable
        ' These columns are added without a type, so they default to String. After a theme load,
        ' Index and Show hold text, whereas after Load_User_Settings they hold Int32 and Boolean.
        table_dispatched_columns.Columns.Add("Index")
        table_dispatched_columns.Columns.Add("Show")
        table_dispatched_columns.Columns.Add("Name")
        table_dispatched_columns.Columns.Add("DBID")
        dispatched_officer_column_nodes = doc.GetElementsByTagName("Dispatched_Officers")
        Dim Values() As String
        For Each Reader2 In dispatched_officer_column_nodes(0).ChildNodes
            ' A theme entry with fewer than two colons makes Values too short, and the
            ' IndexOutOfRangeException reaches the caller. When this runs from
            ' Load_User_Settings's Catch, that includes Load_User_Settings' caller.
            Values = Reader2.InnerText.Split(CChar(":"))
            table_dispatched_columns.Rows.Add(Values(0), Values(1), Values(2), Reader2.Name)
        Next
        ' Unlike Load_User_Settings, no Catch follows. The new table is assigned only if every
        ' entry parsed.
        _Dispatched_Officer_Columns = table_dispatched_columns
    End Sub
    ''' <summary>
    ''' Returns a format pattern, not a formatted date. If the stored date format is "MM/dd/yyyy",
    ''' the result is "MM/dd/yyyy hh:mm tt" in 12-hour mode or "MM/dd/yyyy HHmm" in 24-hour mode.
    ''' Each call queries the database.
    ''' </summary>
    Public Shared Function Format_DateTime_Override() As String
        Dim format As System.Object = Nothing
        ' Time_Format must be one of the two values tested here. Otherwise format stays Nothing,
        ' and format.ToString() throws a NullReferenceException.
        If GroupSettings.Time_Format = Global_TimeFormat.Twelve_Hour Then
            ' In custom .NET formats, ":" and "/" are placeholders for the current culture's
            ' separators. For example, "MM/dd/yyyy hh:mm tt" writes its separators in the local
            ' style, and "tt" writes that culture's AM or PM designator.
            format = LoadSystemDateSetting() + " hh:mm tt"
        ElseIf GroupSettings.Time_Format = Global_TimeFormat.TwentyFour_Hour Then
            ' "HHmm" has no separator, so 14:05 is shown as "1405".
            format = LoadSystemDateSetting() + " HHmm"
        End If
        ' With format as an Object that holds a String, ToString returns the same text.
        Return format.ToString()
    End Function
    ''' <summary>
    ''' Returns the time-only pattern, "hh:mm tt" or "HHmm". There is no database call here.
    ''' </summary>
    Public Shared Function Format_Time_Override() As String
        Dim format As System.Object = Nothing
        ' The same two-way test as Format_DateTime_Override, with no database call. "hh" gives 12
        ' for midnight, so 00:30 comes out as "12:30 AM".
        If GroupSettings.Time_Format = Global_TimeFormat.Twelve_Hour Then
            format = "hh:mm tt"
        ElseIf GroupSettings.Time_Format = Global_TimeFormat.TwentyFour_Hour Then
            format = "HHmm"
        End If
        Return format.ToString()
    End Function
    ''' <summary>
    ''' Returns the stored date pattern unchanged, regardless of the time format.
    ''' </summary>
    Public Shared Function Format_Date_Override() As String
        Dim format As System.Object = Nothing
        ' This calls LoadSystemDateSetting once and returns the pattern without adding a time
        ' part.
        format = LoadSystemDateSetting()
        Return format.ToString()
    End Function
    ''' <summary>
    ''' Formats date-and-time text with the stored date format and the group's time format. Nothing
    ''' or "" returns "". For example, "2/3/2011 14:05" with "MM/dd/yyyy" in 24-hour mode gives
    ''' "02/03/2011 1405".
    ''' </summary>
    Public Shared Function Format_DateTime(ByVal DT As String) As String
        ' And evaluates both sides in Visual Basic, but comparing Nothing with "" treats Nothing
        ' as empty. A Nothing argument therefore does not throw here and takes the Else branch.
        If DT Is Nothing = False And DT <> "" Then
            Dim format As System.Object = Nothing
            If GroupSettings.Time_Format = Global_TimeFormat.Twelve_Hour Then
                ' Each formatted value costs one database round trip through
                ' LoadSystemDateSetting.
                format = LoadSystemDateSetting() + " hh:mm tt"
            ElseIf GroupSettings.Time_Format = Global_TimeFormat.TwentyFour_Hour Then
                format = LoadSystemDateSetting() + " HHmm"
            End If
            ' Date.Parse uses the current culture. Text it cannot read throws a FormatException,
            ' which is not caught here.
            Return Date.Parse(DT).ToString(format)
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Only the date part is formatted. Both branches use the same stored pattern, so the time
    ''' format only matters in that it must be one of the two values.
    ''' </summary>
    Public Shared Function Format_Date(ByVal DT As String) As String
        ' The same guard as Format_DateTime: Nothing and "" both return "" without parsing.
        If DT Is Nothing = False And DT <> "" Then
            Dim format As System.Object = Nothing
            If GroupSettings.Time_Format = Global_TimeFormat.Twelve_Hour Then
                format = LoadSystemDateSetting()
            ElseIf GroupSettings.Time_Format = Global_TimeFormat.TwentyFour_Hour Then
                format = LoadSystemDateSetting()
            End If
            ' Any time in the input is dropped. "2/3/2011 14:05" with "MM/dd/yyyy" gives
            ' "02/03/2011".
            Return Date.Parse(DT).ToString(format)
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Formats only the time of day. For example, 14:05 gives "02:05 PM" in 12-hour mode and "1405"
    ''' in 24-hour mode. Nothing or "" returns "".
    ''' </summary>
    Public Shared Function Format_Time(ByVal DT As String) As String
        ' The check is repeated inside. The outer test already handles Nothing and "", so the
        ' inner one always passes here.
        If DT Is Nothing = False And DT <> "" Then
            Dim ret As String = ""
            If DT Is Nothing = False And DT <> "" Then
                Dim format As System.Object = Nothing
                If GroupSettings.Time_Format = Global_TimeFormat.Twelve_Hour Then
                    ' For example, 14:05 gives "02:05 PM" and 09:05 gives "09:05 AM".
                    format = "hh:mm tt"
                ElseIf GroupSettings.Time_Format = Global_TimeFormat.TwentyFour_Hour Then
                    ' The 24-hour form has no separator: 09:05 gives "0905" and 14:05 gives
                    ' "1405".
                    format = "HHmm"
                End If
                ' Date.Parse also accepts time-only text, filling in the current date, and only
                ' the time part appears in the output.
                ret = Date.Parse(DT).ToString(format)
            End If
            Return ret
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Turns time text back into a displayable time. In 12-hour mode the text is parsed as it
    ''' stands. In 24-hour mode it is expected in the compact "HHmm" form that Format_Time produces.
    ''' </summary>
    Public Shared Function ReFormat_Time(ByVal DT As String) As String
        ' Nothing and "" return "" without parsing, as in the other Format_ functions.
        If DT Is Nothing = False And DT <> "" Then
            Dim ret As String = ""
            If DT Is Nothing = False And DT <> "" Then
                Dim format As System.Object = Nothing
                If GroupSettings.Time_Format = Global_TimeFormat.Twelve_Hour Then
                    ' In 12-hour mode the input is parsed as given. "2:05 PM" becomes "02:05 PM".
                    format = "hh:mm tt"
                ElseIf GroupSettings.Time_Format = Global_TimeFormat.TwentyFour_Hour Then
                    ' Inserts a colon after the first two characters, so "1405" becomes "14:05"
                    ' and "0905" becomes "09:05". The hour needs two digits: "905" becomes "90:5"
                    ' and fails to parse. Text shorter than two characters makes Insert throw.
                    DT = DT.Insert(2, ":")
                    ' With the colon in place, the output keeps it, so "1405" comes back as
                    ' "14:05".
                    format = "HH:mm"
                End If
                ' In 24-hour mode this reads the colon-separated text built above. In 12-hour mode
                ' it reads DT unchanged.
                ret = Date.Parse(DT).ToString(format)
            End If
            Return ret
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Reads the site-wide date format pattern from the database through the DataGet stored
    ''' procedure. This opens and closes a connection on every call, and each Format_ method that
    ''' uses a date calls it once.
    ''' </summary>
    Public Shared Function LoadSystemDateSetting() As String
        Dim ret As String
        ' The command is built once per call. Nothing here caches the result, so every caller pays
        ' for a query.
        Dim cmd As New SqlCommand
        Dim conn = New SqlConnection
        ' The connection used is the one Database_Utilities returns. The SqlConnection created on
        ' the line above is replaced by it and never opened.
        conn = Database_Utilities.GetSQLConnection()
        With cmd
            .Connection = conn
            ' The command runs as a stored procedure, so CommandText holds only its name, DataGet.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            ' The parameter's name and size are declared before the connection opens. Its value is
            ' set afterwards, which works because only ExecuteScalar needs it.
            .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
            conn.Open()
            ' Selects which stored value DataGet returns. The parameter is VarChar(50).
            .Parameters.Item(0).Value = "DateFormatOverride"
            ' ExecuteScalar returns the first column of the first row, and that text is used
            ' directly as a .NET date format pattern.
            ret = CStr(.ExecuteScalar())
            ' Close is reached only when ExecuteScalar returns. ExecuteScalar returns Nothing when
            ' DataGet yields no row, and a database NULL comes back as DBNull, which CStr cannot
            ' convert.
            conn.Close()
        End With
        ' This is the pattern text that every Format_ function builds on, unchanged apart from the
        ' time suffix some of them append.
        Return ret
    End Function
End Class
