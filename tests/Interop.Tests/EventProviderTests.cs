/*
 * Collects every event provider type in three interop assemblies that has an add_ accessor,
 * constructs each against a fake connection point container, adds two empty handlers through its
 * first add_ accessor, disposes it and checks the cookies. The fake point records each Advise and
 * Unadvise call, so the test can check that every cookie handed out for a handler comes back on
 * Dispose. Unadvise order is left free.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Runtime.InteropServices.ComTypes;
using Xunit;

namespace Interop.Tests
{
    /// <summary>
    /// The interop event providers advise one sink per handler a form adds to a control's COM
    /// event; disposing the provider must unadvise every one of them.
    /// </summary>
    public class EventProviderTests
    {
        public static IEnumerable<object[]> Providers()
        {
            Assembly[] interops =
            {
                typeof(BriveVia.BelrovioTimeClass).Assembly,
                typeof(comOrganization.comOrganization1Class).Assembly,
                typeof(pelrorixTaxCompany.pelrorixTaxClass).Assembly,
            };
            // Each row carries the full type name plus the assembly name, so Type.GetType can load
            // the type inside the test.
            return interops.SelectMany(a => a.GetTypes())
                .Where(t => t.Name.EndsWith("_EventProvider") && t.GetMethods().Any(m => m.Name.StartsWith("add_")))
                .Select(t => new object[] { t.FullName + ", " + t.Assembly.GetName().Name });
        }

        // Job: a form that closes releases the control's events: Dispose unadvises every sink its
        // handlers advised.
        [Theory]
        [MemberData(nameof(Providers))]
        public void Dispose_UnadvisesEverySinkTheHandlersAdvised(string providerType)
        {
            Type type = Type.GetType(providerType, true);
            var point = new FakeConnectionPoint();
            // NonPublic is included so a non-public constructor taking the container is also
            // found.
            object provider = Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { new FakeContainer(point) }, null);
            // Only the first add_ accessor is exercised, even when the provider has several.
            MethodInfo add = type.GetMethods().First(m => m.Name.StartsWith("add_"));
            Type handlerType = add.GetParameters()[0].ParameterType;
            // Both no-op handlers are built from the delegate's own Invoke signature, so they
            // match any handler type and are two distinct instances.
            ParameterExpression[] parameters = handlerType.GetMethod("Invoke").GetParameters().Select(p => Expression.Parameter(p.ParameterType)).ToArray();
            add.Invoke(provider, new object[] { Expression.Lambda(handlerType, Expression.Empty(), parameters).Compile() });
            add.Invoke(provider, new object[] { Expression.Lambda(handlerType, Expression.Empty(), parameters).Compile() });

            ((IDisposable)provider).Dispose();

            // Cookies 1 and 2 show one Advise per handler; the unadvised list is sorted because
            // removal order may differ.
            Assert.Equal(new[] { 1, 2 }, point.Advised);
            Assert.Equal(new[] { 1, 2 }, point.Unadvised.OrderBy(c => c));
        }

        private sealed class FakeContainer : IConnectionPointContainer
        {
            private readonly IConnectionPoint point;
            public FakeContainer(IConnectionPoint point) { this.point = point; }
            public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotSupportedException(); }
            /// <summary>
            /// Hands back the same point for any IID, so whatever interface the provider asks for,
            /// it gets the fake.
            /// </summary>
            public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) { ppCP = point; }
        }

        private sealed class FakeConnectionPoint : IConnectionPoint
        {
            public readonly List<int> Advised = new List<int>();
            public readonly List<int> Unadvised = new List<int>();
            /// <summary>
            /// First Advise yields cookie 1 (count 0 plus 1), the second yields 2.
            /// </summary>
            public void Advise(object pUnkSink, out int pdwCookie) { pdwCookie = Advised.Count + 1; Advised.Add(pdwCookie); }
            public void Unadvise(int dwCookie) { Unadvised.Add(dwCookie); }
            public void GetConnectionInterface(out Guid pIID) { throw new NotSupportedException(); }
            public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { throw new NotSupportedException(); }
            public void EnumConnections(out IEnumConnections ppEnum) { throw new NotSupportedException(); }
        }
    }
}
