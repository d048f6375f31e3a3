Namespace My

    '''<summary>
    '''MyApplication overrides.
    '''</summary>
    Partial Friend Class MyApplication
    End Class

End Namespace
