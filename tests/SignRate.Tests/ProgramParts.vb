Imports System.Reflection
Imports SignRateClassLib

''' <summary>
''' What the program tests reach that the program keeps private: the main window's handler of a
''' tree node's FeatureLoad, and the class library's user settings.
''' </summary>
Public Module ProgramParts

    ''' <summary>Opens the feature as a double click on its tree node does.</summary>
    Public Sub LoadFeature(ByVal window As frmMain, ByVal featureKey As String)
        GetType(frmMain).GetMethod("FeatureSelector_FeatureLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(window, {featureKey})
    End Sub

    Public Function UserSettings() As Object
        Return GetType(SignRateData).Assembly.GetType("SignRateClassLib.My.MySettings").GetProperty("Default").GetValue(Nothing)
    End Function
End Module
