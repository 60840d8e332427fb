Imports System
Imports System.Windows.Forms

Public Interface IIntrastateDualParticipation

    ''' <summary>
    ''' Perform Final validations and Cleanup tasks before closing the Screen ( before the screen is disposed ) 
    ''' </summary>
    Sub PrepareToClose()

    ''' <summary>
    ''' Reset,Initialize and Load the Screen Data
    ''' </summary>
    Sub BindData()

    ''' <summary>
    ''' Set focus to the appropriate control when window is first created
    ''' </summary>
    Sub SetFocus()

    ''' <summary>
    ''' Switches the screen to read-only or back, according to status.
    ''' </summary>
    Sub MakeReadOnly(ByVal status As Boolean)

    ''' <summary>
    ''' Reloads the screen data after the first load.
    ''' </summary>
    Sub refreshBindData()

    Sub SetCursor(ByVal theCursor As Cursor)

    ''' <summary>
    ''' Marks that saving has started; EndSave marks its end.
    ''' </summary>
    Sub StartSave()

    Sub EndSave()
End Interface
