// Forwarder assembly Microsoft.Bcl.AsyncInterfaces (same name, version and public key as the NuGet one):
// under Mono these types already live in mscorlib (see FreeSql.csproj, target FreeSqlMonoForwarders).
using System.Reflection;
using System.Runtime.CompilerServices;
[assembly: AssemblyVersion("10.0.0.0")]
[assembly: TypeForwardedTo(typeof(System.IAsyncDisposable))]
[assembly: TypeForwardedTo(typeof(System.Collections.Generic.IAsyncEnumerable<>))]
[assembly: TypeForwardedTo(typeof(System.Collections.Generic.IAsyncEnumerator<>))]
[assembly: TypeForwardedTo(typeof(AsyncIteratorMethodBuilder))]
[assembly: TypeForwardedTo(typeof(AsyncIteratorStateMachineAttribute))]
[assembly: TypeForwardedTo(typeof(ConfiguredAsyncDisposable))]
[assembly: TypeForwardedTo(typeof(ConfiguredCancelableAsyncEnumerable<>))]
[assembly: TypeForwardedTo(typeof(EnumeratorCancellationAttribute))]
[assembly: TypeForwardedTo(typeof(System.Threading.Tasks.TaskAsyncEnumerableExtensions))]
[assembly: TypeForwardedTo(typeof(System.Threading.Tasks.Sources.ManualResetValueTaskSourceCore<>))]
