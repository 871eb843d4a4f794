Imports System.Globalization
Imports System.Reflection
Imports System.Resources

Partial Public Module BddMod

    ''' <summary>The texts of the program: oRM.GetString(key) looks the key up in the Texts\*.resx files (one per part).</summary>
    Public oRM As ResourceManager = New TextManager()

End Module

''' <summary>A ResourceManager over every Texts.*.resources of this assembly.</summary>
Public Class TextManager
    Inherits ResourceManager

    ''' <summary>
    ''' One manager per embedded resource whose name starts with GesFineBdd.Texts. and ends with
    ''' .resources, in the order the assembly lists them.
    ''' </summary>
    Private ReadOnly _parts As New List(Of ResourceManager)

    Public Sub New()
        MyBase.New("GesFineBdd.Texts", GetType(TextManager).Assembly)
        Dim oAssembly As Assembly = GetType(TextManager).Assembly
        For Each stName As String In oAssembly.GetManifestResourceNames()
            If stName.StartsWith("GesFineBdd.Texts.") AndAlso stName.EndsWith(".resources") Then
                ' A ResourceManager takes the base name without its extension, so the 10
                ' characters of ".resources" are cut off.
                _parts.Add(New ResourceManager(stName.Substring(0, stName.Length - ".resources".Length), oAssembly))
            End If
        Next
    End Sub

    Public Overrides Function GetString(name As String, culture As CultureInfo) As String
        ' Parts are searched in list order, so when two parts share a key, the first one wins.
        For Each oPart As ResourceManager In _parts
            Dim stValue As String = oPart.GetString(name, culture)
            If stValue IsNot Nothing Then Return stValue
        Next
        ' No part has the key: callers such as Get_KindTransaction replace this Nothing with their
        ' own text.
        Return Nothing
    End Function

    Public Overrides Function GetResourceSet(culture As CultureInfo, createIfNotExists As Boolean, tryParents As Boolean) As ResourceSet
        ' Only the first part's set is returned; with no parts it is Nothing.
        If _parts.Count = 0 Then Return Nothing
        Return _parts(0).GetResourceSet(culture, createIfNotExists, tryParents)
    End Function

End Class
