' Pairs a format code (ValueMember) with its display text (DisplayMember). One class reads the
' main form's input configuration and the other reads its output configuration. Setting
' ValueMember looks up the text under a key made of the code plus the current language code, which
' is read from the main form reached through GlobalVar. When no key matches, DisplayMember keeps
' whatever it held before.
Imports PC_Designer.CLS

Public Class InputFormatFieldClass
    Private displayMember_Renamed As String
    Public Property DisplayMember() As String
        Get
            Return displayMember_Renamed
        End Get
        Set(ByVal value As String)
            displayMember_Renamed = value
        End Set
    End Property

    Private valueMember_Renamed As String
    Public Property ValueMember() As String
        Get
            Return valueMember_Renamed
        End Get
        Set(ByVal value As String)
            valueMember_Renamed = value
            ' A DisplayMember set beforehand is kept. Otherwise the input entry whose key is this
            ' code followed by the current language code supplies it.
            If String.IsNullOrEmpty(displayMember_Renamed) Then

                Dim MainForm As GUI.MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
                ' The language is read on each set, so the text found follows the language active
                ' at that moment.
                Dim Idioma As String = MainForm.Param.Language_TMP
                For Each oEntry As DictionaryEntry In MainForm.InputConfigSection
                    If oEntry.Key.ToString = value & Idioma Then
                        displayMember_Renamed = oEntry.Value.ToString
                        ' The first exact match ends the search, e.g. code "DATE" with language
                        ' "10" needs the key "DATE10".
                        Exit Property
                    End If
                Next

            End If
        End Set
    End Property

End Class

Public Class OutputFormatFieldClass
    Private displayMember_Renamed As String
    Public Property DisplayMember() As String
        Get
            Return displayMember_Renamed
        End Get
        Set(ByVal value As String)
            displayMember_Renamed = value
        End Set
    End Property

    Private valueMember_Renamed As String
    Public Property ValueMember() As String
        Get
            Return valueMember_Renamed
        End Get
        Set(ByVal value As String)
            ' Unlike the input class, the lookup runs on every set, so a matching entry replaces
            ' any DisplayMember assigned earlier.
            valueMember_Renamed = value

            Dim MainForm As GUI.MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
            Dim Idioma As String = MainForm.Param.Language_TMP

            For Each oEntry As DictionaryEntry In MainForm.OutputConfigSection
                If oEntry.Key.ToString.EndsWith(Idioma) Then
                    ' Keys are the format code plus a two-character language suffix, e.g. key
                    ' "TEXT10" with language "10" matches code "TEXT".
                    If oEntry.Key.ToString.Substring(0, oEntry.Key.ToString.Length - 2) = valueMember_Renamed Then
                        displayMember_Renamed = oEntry.Value.ToString
                        ' The first entry of the current language whose code part matches wins.
                        Exit For
                    End If
                End If
            Next


        End Set
    End Property
End Class
