' Source languages that can be chosen for dynamic compile and run.
Namespace DynamicCompileAndRun

    Public Enum LanguageType

        CSharp
        VB

    End Enum

End Namespace
