Imports System.IO
Imports System.Reflection
Imports Xunit

Public Class SettingsAndBindingTests

    <Fact>
    Public Sub EncryptedTextDecryptsToTheOriginal()
        ' Encrypting with the key "CRAB" must change the text, and decrypting with the same key
        ' must give back exactly the input.
        Dim secret As String = SignRateSettings.EncryptString128Bit("county-user", "CRAB")
        Assert.NotEqual("county-user", secret)
        Assert.Equal("county-user", SignRateSettings.DecryptString128Bit(secret, "CRAB"))
    End Sub

    <Fact>
    Public Sub SettingValuesAreWrittenToAndReadFromTheConfigFile()
        ' The settings class reads SignRate.exe.config from the folder of its own assembly. The
        ' test writes a fresh file there with an empty UserID, so every run starts from the same
        ' content.
        Dim config As String = String.Format("{0}\SignRate.exe.config", Path.GetDirectoryName(GetType(SignRateSettings).Assembly.Location))
        File.WriteAllText(config, "<configuration><appSettings><add key=""UserID"" value="""" /></appSettings></configuration>")
        SignRateSettings.WriteSettingValueEncrypted("UserID", "jdoe")
        ' A plain read returns the stored ciphertext, so it must differ from "jdoe". The
        ' decrypting read recovers the original.
        Assert.NotEqual("jdoe", SignRateSettings.ReadSettingValue("UserID", ""))
        Assert.Equal("jdoe", SignRateSettings.ReadSettingValueDecrypted("UserID", ""))
        ' A key missing from appSettings yields the default the caller passes in.
        Assert.Equal("none", SignRateSettings.ReadSettingValue("Password", "none"))
    End Sub

    ''' <summary>
    ''' Builds ConvertEventArgs that target String and calls a Format or Parse handler directly, as
    ''' a Binding would, then returns the value the handler left in e.Value.
    ''' </summary>
    Private Shared Function Converted(ByVal handler As ConvertEventHandler, ByVal value As Object) As Object
        Dim e As New ConvertEventArgs(value, GetType(String))
        handler(Nothing, e)
        Return e.Value
    End Function

    <Fact>
    Public Sub FormatAndParseRules()
        ' Mileposts format with three decimals, so 1.5 becomes "1.500". DBNull formats as empty
        ' text.
        Assert.Equal("1.500", Converted(AddressOf BindingUtility.FormatMilepost, 1.5D))
        Assert.Equal("", Converted(AddressOf BindingUtility.FormatMilepost, DBNull.Value))
        Dim stamp As New Date(2026, 3, 4, 14, 30, 0)
        Assert.Equal(stamp.ToShortDateString(), Converted(AddressOf BindingUtility.FormatDateTimeToShortDateString, stamp))
        Assert.Equal("", Converted(AddressOf BindingUtility.FormatDateTimeToShortDateString, DBNull.Value))
        Assert.Equal(stamp.ToShortTimeString(), Converted(AddressOf BindingUtility.FormatDateTimeToShortTimeString, stamp))
        ' Whitespace-only text parses to DBNull, so a cleared box stores null. Other text passes
        ' through unchanged.
        Assert.Equal(DBNull.Value, Converted(AddressOf BindingUtility.ParseTextNull, "  "))
        Assert.Equal("12", Converted(AddressOf BindingUtility.ParseTextNull, "12"))
    End Sub
End Class
