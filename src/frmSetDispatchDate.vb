Option Strict On

''' <summary>
''' Non-modal dialog that returns nothing itself; mainwindow reads the picker, Controls index 1,
''' from its Closed handler.
''' </summary>
Public Class frmSetDispatchDate
    Inherits System.Windows.Forms.Form

#Region "Form Load Event h"

    '==================================================================
    ' CLASS: frmSetDispatchDate

    ' PURPOSE: Declaration section, form load and other overhead stuff

    ' MODIFICATIONS:

    '==================================================================
    ' PARAMETERS:
    '	   [INPUT]- mainwindow's month view control and a click event on a date
    '	   [OUTPUT]- 
    '==================================================================
#End Region
#Region "Event handlers and stuff "

    '  FORM: Event handlers and stuff 

    '  PURPOSE: Event handlers and related GUI-code

    '  MODIFICATIONS:

    '==================================================================
    '==================================================================

    Private Sub btnSetDispatchDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnSetDispatchDate.Click
        ' Closing is what hands the date over, through mainwindow's Closed handler.
        Me.Close()
    End Sub


    Private Sub dpkrSetDispatchDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles dpkrSetDispatchDate.ValueChanged

        ' The round trip through a short date string drops the time of day, so only the day is
        ' compared with Today.
        Dim strDtpkrDate As String = dpkrSetDispatchDate.Value.ToShortDateString
        If CDate(strDtpkrDate) > Today Then
            ' The button starts disabled in the designer, so an untouched value can only be
            ' accepted by closing the window another way.
            Me.btnSetDispatchDate.Enabled = True
        Else
            Me.btnSetDispatchDate.Enabled = False
        End If
    End Sub

#End Region
End Class
