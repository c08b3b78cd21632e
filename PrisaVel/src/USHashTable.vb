Option Explicit On
Imports System.Collections

''' <summary>
''' Class USHashTable
''' Wraps a Hashtable of key/value pairs
''' Functions include all the standard Add , Remove, Clear, KeyExists, ValueExists
''' Additional Extra getkey(value) and getValue ( key) should return the other side
''' either way.
''' </summary>
''' <remarks></remarks>
Public Class USHashTable
    Inherits clsUSClonableObject

    ''' <summary>
    ''' Backing store for every operation; it is replaced outright when the Table property is set.
    ''' </summary>
    Private MyTable As New Hashtable


    Property Table() As Hashtable
        Get
            Return MyTable
        End Get
        Set(ByVal Value As Hashtable)
            MyTable = Value
        End Set
    End Property
    Function Count() As Integer
        Return MyTable.Count()
    End Function
    ''' <summary>
    ''' Reports failure as False instead of throwing, for example when the table is read-only.
    ''' </summary>
    Function Clear() As Boolean
        Try
            MyTable.Clear()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns False rather than throwing when the key is Nothing or already present, so a
    ''' duplicate add keeps the old value.
    ''' </summary>
    Function AddToTable(ByVal key As Object, ByVal value As Object) As Boolean
        Try
            MyTable.Add(key, value)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Hashtable ignores absent keys, so removing one still returns True; only a Nothing key gives
    ''' False.
    ''' </summary>
    Function RemoveFromTable(ByVal key As Object) As Boolean
        Try
            MyTable.Remove(key)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Function ValueExists(ByVal value As Object) As Boolean

        ' Also matches the value's string form, so 5 finds a stored "5"; a Nothing value that is
        ' not stored throws on ToString.
        Return MyTable.ContainsValue(value) OrElse MyTable.ContainsValue(value.ToString)
    End Function
    Function KeyExists(ByVal key As Object) As Boolean

        ' Key 7 also finds a stored "7" key; a Nothing key throws instead of returning False.
        Return MyTable.ContainsKey(key) OrElse MyTable.ContainsKey(key.ToString)
    End Function
    Function getKey(ByVal value As Object) As Object
        Try
            Dim thekey As DictionaryEntry
            For Each thekey In MyTable
                ' Linear scan on string forms returns the first match in the table's unordered
                ' enumeration; no match, a Nothing argument or a stored Nothing value yields
                ' Nothing.
                If thekey.Value.ToString() = value.ToString Then
                    Return thekey.Key
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Function getValue(ByVal key As Object) As Object
        Try
            Dim aValue As DictionaryEntry
            For Each aValue In MyTable
                ' Compares string forms, so key 7 finds the entry keyed "7"; a Nothing key or no
                ' match yields Nothing.
                If aValue.Key.ToString = key.ToString Then
                    Return aValue.Value
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
