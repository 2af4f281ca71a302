' Returns a category icon by key, preferring a user icon stored as bytes in IconData.dtUserIcons,
' otherwise loading the built-in image resource of that name, matched ignoring case.
Imports System.Resources
Imports System.Globalization

Public Class IconRetrievalHelper

    Public Shared Function GetCatIcon(ByVal key As String) As Image
        Dim rm As New ResourceManager("QBase.UserIconResources", MainWindow.GetType().Assembly)
        Dim resourceSet As ResourceSet = rm.GetResourceSet(CultureInfo.CurrentUICulture, True, True)
        rm.IgnoreCase = True
        Dim ri As DataRow = IconData.dtUserIcons.Rows.Find(key)
        If ri Is Nothing Then
            Return CType(resourceSet.GetObject(key, True), System.Drawing.Image)
        Else
            Return StreamConvertHelper.BytesToImage(CType(ri("IconContent"), Byte()))
        End If
    End Function

End Class
