Namespace Tables.CYMELIA

    ' Named ListTypes to avoid confusion with the 'TransactionType' enum.

    Public Enum ListTypes
        ''' <summary>
        ''' All is first, so it is 0 and the value of any unset ListTypes field.
        ''' </summary>
        All
        Customer
        Item
        Suppliers
        Employees 'Not possible through the API at present (sept 2010)
        Personal
    End Enum

End Namespace
