Imports System.Windows.Forms

''' <summary>
''' Shows, hides, enables or disables whole rows or columns of a TableLayoutPanel by walking its
''' direct child controls and comparing each one's cell position with the target. It can also move a
''' control from one panel to another, and can enable or disable a whole panel while keeping some
''' named controls enabled. The routines named GivenControl look up the row or column of one control
''' and pass it to the matching AllControlsIn routine, so any control in that row or column can
''' stand in for it. No state is kept between calls. Every routine catches its own exceptions and
''' reports them through ErrorHandler instead of raising them to the caller.
''' </summary>
Module modTableLayoutPanel_Shared
    '***************************************************************************************
    'Procedure:         TableLayoutPanelShowHideRowGivenControl()
    'Purpose:           Shows or hides the given row containing the given control.
    '
    'Inputs:            tlp
    '                   ctrlInRow
    '                   bVisible
    '
    'Outputs:           None
    Public Sub TableLayoutPanelShowHideRowGivenControl(ByRef tlp As TableLayoutPanel, ByRef ctrlInRow As Object, bVisible As Boolean)
        Try
            ' The row is read from the handle control when this is called, so moving that control
            ' first changes which row is affected. ctrlInRow is passed as Object, and anything
            ' that is not a child Control of tlp throws into the Catch below.
            TableLayoutPanelShowHideAllControlsInARow(tlp, tlp.GetRow(ctrlInRow), bVisible)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    '***************************************************************************************
    'Procedure:         TableLayoutPanelShowHideAllControlsInARow()
    'Purpose:           Shows or hides the given row.
    '
    'Inputs:            tlp
    '                   Row
    '                   bVisible
    '
    'Outputs:           None
    Public Sub TableLayoutPanelShowHideAllControlsInARow(ByRef tlp As TableLayoutPanel, Row As Integer, bVisible As Boolean)
        Try
            ' Only direct children are visited, so controls inside a nested container in this row
            ' are hidden along with their container, not one by one. Only Visible changes and
            ' RowStyles are left alone, so whether the row's space collapses depends on that row's
            ' size type.
            For Each c As Control In tlp.Controls
                ' GetRow gives a spanning control's first row, so a control that starts in an
                ' earlier row and covers this one is not matched.
                If tlp.GetRow(c) = Row Then
                    c.Visible = bVisible
                End If
            Next
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    '***************************************************************************************
    'Procedure:         TableLayoutPanelShowHideColGivenControl()
    'Purpose:           Shows or hides the given column containing the given control.
    '
    'Inputs:            tlp
    '                   ctrlInCol
    '                   bVisible
    '
    'Outputs:           None
    Public Sub TableLayoutPanelShowHideColGivenControl(ByRef tlp As TableLayoutPanel, ByRef ctrlInCol As Object, bVisible As Boolean)
        Try
            ' Works like the row version: the column is taken from the handle control at call
            ' time, then every control in that column is shown or hidden.
            TableLayoutPanelShowHideAllControlsInACol(tlp, tlp.GetColumn(ctrlInCol), bVisible)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    '***************************************************************************************
    'Procedure:         TableLayoutPanelShowHideAllControlsInACol()
    'Purpose:           Shows or hides the given col.
    '
    'Inputs:            tlp
    '                   Col
    '                   bVisible
    '
    'Outputs:           None
    Public Sub TableLayoutPanelShowHideAllControlsInACol(ByRef tlp As TableLayoutPanel, Col As Integer, bVisible As Boolean)
        Try
            For Each c As Control In tlp.Controls
                ' As with rows, a control spanning several columns is matched only by its first
                ' column, and ColumnStyles widths are not changed.
                If tlp.GetColumn(c) = Col Then
                    c.Visible = bVisible
                End If
            Next
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    '***************************************************************************************
    'Procedure:         TableLayoutPanelEnableDisableRowGivenControl()
    'Purpose:           Enables or disables the given row containing the given control.
    '
    'Inputs:            tlp
    '                   ctrlInRow
    '                   bEnabled
    '
    'Outputs:           None
    Public Sub TableLayoutPanelEnableDisableRowGivenControl(ByRef tlp As TableLayoutPanel, ByRef ctrlInRow As Object, bEnabled As Boolean)
        Try
            ' Delegates to the row routine below, so the handle control, which is in that row,
            ' gets the same Enabled value as its neighbours.
            TableLayoutPanelEnableDisableAllControlsInARow(tlp, tlp.GetRow(ctrlInRow), bEnabled)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    '***************************************************************************************
    'Procedure:         TableLayoutPanelEnableDisableAllControlsInARow()
    'Purpose:           Enables or disables the given row .
    '
    'Inputs:            tlp
    '                   Row
    '                   Enabled
    '
    'Outputs:           None
    Public Sub TableLayoutPanelEnableDisableAllControlsInARow(ByRef tlp As TableLayoutPanel, Row As Integer, Enabled As Boolean)
        Try
            For Each c As Control In tlp.Controls
                ' Each matching child's own Enabled is set. A child stays unusable while tlp
                ' itself is disabled, even when it is set True here.
                If tlp.GetRow(c) = Row Then
                    c.Enabled = Enabled
                End If
            Next
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    '***************************************************************************************
    'Procedure:         TableLayoutPanelMoveControlFromTo()
    'Purpose:           Moves the control from one tlp to another
    '
    'Inputs:            fromTlp
    '                   toTlp
    '       
    'Outputs:           None
    Public Sub TableLayoutPanelMoveControlFromTo(ByRef fromTlp As TableLayoutPanel,
                                                 ByRef ctrl As Control,
                                                 ByRef toTlp As TableLayoutPanel,
                                                 Col As Integer, Row As Integer)
        Try
            ' Remove then Add moves the control to the new parent, and Add with column and row
            ' puts it in that cell of toTlp rather than the next free one.
            fromTlp.Controls.Remove(ctrl)
            toTlp.Controls.Add(ctrl, Col, Row)
        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub
    '***************************************************************************************
    'Procedure:         TableLayoutPanelEnableDisableControls()
    'Purpose:           Enables or disables all the controls in the table layout panel
    '
    'Inputs:            tlp
    '                   bEnabled
    '                   lstAlwaysEnabled - 
    '
    'Outputs:           None
    Public Sub TableLayoutPanelEnableDisableControls(ByRef tlp As TableLayoutPanel,
                                                     bEnabled As Boolean,
                                                     Optional lstAlwaysEnabled As List(Of String) = Nothing)
        Try
            With tlp
                ' With a list, each child is set one by one so that named controls can stay
                ' enabled. The panel's own Enabled is not touched here, so a panel disabled by an
                ' earlier call without a list keeps all its children unusable.
                If lstAlwaysEnabled IsNot Nothing Then
                    For Each c As Control In .Controls
                        If lstAlwaysEnabled IsNot Nothing AndAlso
                                lstAlwaysEnabled.Contains(c.Name) = True Then
                            c.Enabled = True
                        Else
                            c.Enabled = bEnabled
                        End If
                    Next
                Else
                    ' Without a list the panel itself is switched. This disables every child
                    ' through its parent without changing the child's own Enabled value.
                    .Enabled = bEnabled
                End If
            End With

        Catch ex As Exception
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub

End Module
