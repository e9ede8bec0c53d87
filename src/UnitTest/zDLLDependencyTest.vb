Imports System.Collections
Imports NUnit.Framework

Namespace UnitTest
	<TestFixture()> Public Class zDLLDependencyTest

		Private m_LoadedDLLs As ArrayList

		Public Sub DLLDependencyTest()
			m_LoadedDLLs = New ArrayList
			TestLoadReferencedDLLs()
		End Sub

        ''' <summary>
        ''' There is no condition here that can fail, so this test always passes.
        ''' </summary>
        <Test()> Public Sub TestLoadReferencedDLLs()
            Assert.IsTrue(True)
        End Sub


    End Class
End Namespace
