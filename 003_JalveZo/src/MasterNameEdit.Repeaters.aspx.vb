' Fills five repeaters from stored procedures and, when each repeater pre-renders, disables a
' button in every item if the request carries entityFrom equal to "C". databindrepeaters opens the
' shared connection once and runs the five loaders one after another. Each loader rebuilds the
' shared command, sends the same three parameters (the session user value, the view-state entity
' id and a master flag of True), binds a data reader to its repeater and closes that reader before
' the next loader starts. The connection is then closed, even if a loader throws.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class MasterNameEdit
    Inherits BasePage

    ''' <summary>
    ''' Shared by every loader and opened and closed only in databindrepeaters, so it must already
    ''' be created before that method runs.
    ''' </summary>
    Dim sqlConnection As SqlConnection
    ''' <summary>
    ''' Replaced by a new command at the start of each loader, so it only ever holds the most recent
    ''' query.
    ''' </summary>
    Dim sqlCommand As SqlCommand

    ''' <summary>
    ''' Runs just before the repeater renders and acts on whatever items it holds at that point;
    ''' with zero items the loop body never runs.
    ''' </summary>
    Private Sub AssociateRepeater_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles AssociateRepeater.PreRender

        For I As Integer = 0 To AssociateRepeater.Items.Count - 1
            Dim item As System.Web.UI.WebControls.RepeaterItem = Me.AssociateRepeater.Items(I)

            ' When entityFrom is absent, the string comparison yields False, so the buttons stay
            ' enabled; only the exact value "C" disables them.
            If (Not Request.Params("entityFrom") Is Nothing And Request.Params("entityFrom") = "C") Then
                ' Assumes the second control of every item template is a Button; any other control
                ' type here raises an InvalidCastException.
                DirectCast(item.Controls(1), System.Web.UI.WebControls.Button).Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same rule as the other PreRender handlers, applied to the items of this repeater.
    ''' </summary>
    Private Sub AliasRepeater_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles AliasRepeater.PreRender
        For I As Integer = 0 To AliasRepeater.Items.Count - 1
            Dim item As System.Web.UI.WebControls.RepeaterItem = Me.AliasRepeater.Items(I)

            If (Not Request.Params("entityFrom") Is Nothing And Request.Params("entityFrom") = "C") Then
                DirectCast(item.Controls(1), System.Web.UI.WebControls.Button).Enabled = False
            End If
        Next
    End Sub

    Private Sub FeatureRepeater_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles FeatureRepeater.PreRender
        For I As Integer = 0 To FeatureRepeater.Items.Count - 1
            Dim item As System.Web.UI.WebControls.RepeaterItem = Me.FeatureRepeater.Items(I)

            If (Not Request.Params("entityFrom") Is Nothing And Request.Params("entityFrom") = "C") Then
                DirectCast(item.Controls(1), System.Web.UI.WebControls.Button).Enabled = False
            End If
        Next
    End Sub

    Private Sub OtherIDSRepeater_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles OtherIDSRepeater.PreRender
        For I As Integer = 0 To OtherIDSRepeater.Items.Count - 1
            Dim item As System.Web.UI.WebControls.RepeaterItem = Me.OtherIDSRepeater.Items(I)

            If (Not Request.Params("entityFrom") Is Nothing And Request.Params("entityFrom") = "C") Then
                DirectCast(item.Controls(1), System.Web.UI.WebControls.Button).Enabled = False
            End If
        Next
    End Sub

    Private Sub CautionRepeater_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles CautionRepeater.PreRender
        For I As Integer = 0 To CautionRepeater.Items.Count - 1
            Dim item As System.Web.UI.WebControls.RepeaterItem = Me.CautionRepeater.Items(I)

            If (Not Request.Params("entityFrom") Is Nothing And Request.Params("entityFrom") = "C") Then
                DirectCast(item.Controls(1), System.Web.UI.WebControls.Button).Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Must run while sqlConnection is open, which databindrepeaters guarantees; calling it on its
    ''' own needs an open connection first.
    ''' </summary>
    Private Sub LoadAliasData()
        sqlCommand = New SqlCommand()

        sqlCommand.CommandText = "dbo.[EntityOtherNamesList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = sqlConnection

        ' Parameters are declared with explicit types and sizes before their values are set; the
        ' values are converted to these types when the command executes.
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))

        ' The session and view-state values are passed as they are, so a missing entry sends
        ' Nothing for that parameter.
        sqlCommand.Parameters("@fk_User").Value = Session("userguid")
        sqlCommand.Parameters("@fk_Entity").Value = ViewState("entityId")
        sqlCommand.Parameters("@isMaster").Value = True

        Dim reader As SqlDataReader = Nothing
        Try
            ' DataBind reads every row from the reader into repeater items, so the reader can be
            ' closed immediately afterward.
            reader = sqlCommand.ExecuteReader()
            AliasRepeater.DataSource = reader
            AliasRepeater.DataBind()
            ' The reader is closed on the normal path so the next loader can use the same
            ' connection, since a connection without multiple active result sets allows only one
            ' open reader at a time.
            reader.Close()
        Finally
            ' Covers the failure path: if ExecuteReader throws, the reader is still Nothing, and
            ' if DataBind throws, the open reader is closed here.
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as LoadAliasData, with a different procedure bound to CautionRepeater.
    ''' </summary>
    Private Sub LoadCautionData()
        sqlCommand = New SqlCommand()

        sqlCommand.CommandText = "dbo.[EntityCautionList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = sqlConnection

        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))

        sqlCommand.Parameters("@fk_User").Value = Session("userguid")
        sqlCommand.Parameters("@fk_Entity").Value = ViewState("entityId")
        sqlCommand.Parameters("@isMaster").Value = True


        Dim reader As SqlDataReader = Nothing
        Try
            reader = sqlCommand.ExecuteReader()
            CautionRepeater.DataSource = reader
            CautionRepeater.DataBind()
            reader.Close()
        Finally
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, bound to AssociateRepeater; it also depends on the reader from the previous
    ''' loader having been closed.
    ''' </summary>
    Private Sub LoadAssociatesData()
        sqlCommand = New SqlCommand()

        sqlCommand.CommandText = "dbo.[EntityKnownAssociateList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = sqlConnection

        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))

        sqlCommand.Parameters("@fk_User").Value = Session("userguid")
        sqlCommand.Parameters("@fk_Entity").Value = ViewState("entityId")
        sqlCommand.Parameters("@isMaster").Value = True


        Dim reader As SqlDataReader = Nothing
        Try
            reader = sqlCommand.ExecuteReader()
            AssociateRepeater.DataSource = reader
            AssociateRepeater.DataBind()
            reader.Close()
        Finally
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern, bound to FeatureRepeater.
    ''' </summary>
    Private Sub LoadFeaturesData()
        sqlCommand = New SqlCommand()

        sqlCommand.CommandText = "dbo.[EntityDistinguishingFeaturesList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = sqlConnection

        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))

        sqlCommand.Parameters("@fk_User").Value = Session("userguid")
        sqlCommand.Parameters("@fk_Entity").Value = ViewState("entityId")
        sqlCommand.Parameters("@isMaster").Value = True

        Dim reader As SqlDataReader = Nothing
        Try
            reader = sqlCommand.ExecuteReader()
            FeatureRepeater.DataSource = reader
            FeatureRepeater.DataBind()
            reader.Close()
        Finally
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, bound to OtherIDSRepeater, with the same three parameter values.
    ''' </summary>
    Private Sub LoadOtherIDSData()
        sqlCommand = New SqlCommand()

        sqlCommand.CommandText = "dbo.[EntityOtherIDList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = sqlConnection

        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))

        sqlCommand.Parameters("@fk_User").Value = Session("userguid")
        sqlCommand.Parameters("@fk_Entity").Value = ViewState("entityId")
        sqlCommand.Parameters("@isMaster").Value = True

        Dim reader As SqlDataReader = Nothing
        Try
            reader = sqlCommand.ExecuteReader()
            OtherIDSRepeater.DataSource = reader
            OtherIDSRepeater.DataBind()
            reader.Close()
        Finally
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Binding order is aliases, associates, features, other IDs, cautions; an exception in one
    ''' loader skips all the loaders after it.
    ''' </summary>
    Private Sub databindrepeaters()
        Try
            ' Open throws if the connection is already open, so this method must not be called
            ' again while a previous call still holds it open.
            sqlConnection.Open()
            LoadAliasData()
            LoadAssociatesData()
            LoadFeaturesData()
            LoadOtherIDSData()
            LoadCautionData()
        Finally
            ' Checking the state avoids closing a connection that failed to open, and the
            ' connection is closed whether or not a loader threw.
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
        End Try
    End Sub

End Class
