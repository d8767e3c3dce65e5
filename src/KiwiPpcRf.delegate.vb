' Declares a delegate type for methods that take a single object array.
Imports IxnoLor.localhost1

Public Delegate Sub MethodCallInvoker(ByVal o As Object())
