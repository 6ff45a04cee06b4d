/*
 * Checks every event provider in the assembly by reflection: the count of interfaces carrying
 * ComEventInterfaceAttribute must be 16, and each add_ method found on them is run through Run
 * together with its remove_ pair. Run builds the provider named by the attribute over a ComObject,
 * subscribes delegates made by Handler, fires the event through the source, and checks delivery
 * counts, ref write-back, cookie removal and Dispose. Value gives each argument a repeatable value
 * from its type and position.
 */
namespace Ponto4DLL.Tests
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Linq.Expressions;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using Ponto4ComObject;
    using Xunit;

    /// <summary>
    /// Runs every event of every provider in the assembly against the stand-in COM object, joined
    /// as the runtime joins them: ComEventInterface names the provider that serves add_ and remove_.
    /// </summary>
    public class EventProviderTests
    {
        [Fact]
        public void EveryEventArrivesOncePerAddAndEachRemoveUnadvisesOneCookie()
        {
            Type[] eventInterfaces = typeof(__Ponto4Web_Event).Assembly.GetTypes()
                .Where(type => type.IsDefined(typeof(ComEventInterfaceAttribute), false)).ToArray();
            // A new or dropped event interface changes this count and fails the test before any
            // event is fired.
            Assert.Equal(16, eventInterfaces.Length);
            foreach (Type eventInterface in eventInterfaces)
            {
                var attribute = eventInterface.GetCustomAttribute<ComEventInterfaceAttribute>();
                foreach (MethodInfo add in eventInterface.GetMethods().Where(method => method.Name.StartsWith("add_")))
                {
                    string name = add.Name.Substring(4);
                    try
                    {
                        Run(attribute, name, add, eventInterface.GetMethod("remove_" + name));
                    }
                    catch (Exception e)
                    {
                        // Wraps the failure so the message names the provider and the event that
                        // failed.
                        throw new Exception(attribute.EventProvider.Name + "." + name, e);
                    }
                }
            }
        }

        private static void Run(ComEventInterfaceAttribute attribute, string name, MethodInfo add, MethodInfo remove)
        {
            var source = new ComObject();
            Guid iid = attribute.SourceInterface.GUID;
            var provider = (IDisposable)Activator.CreateInstance(attribute.EventProvider, source);
            Type handlerType = add.GetParameters()[0].ParameterType;
            var twiceCalls = new List<object[]>();
            var onceCalls = new List<object[]>();
            Delegate twice = Handler(handlerType, twiceCalls), once = Handler(handlerType, onceCalls);
            // The same handler is added twice and another once; each add makes its own sink and
            // Advise, so three cookies must be registered.
            add.Invoke(provider, new object[] { twice });
            add.Invoke(provider, new object[] { twice });
            add.Invoke(provider, new object[] { once });
            int[] cookies = source.Cookies(iid).ToArray();
            Assert.Equal(3, cookies.Length);

            ParameterInfo[] parameters = handlerType.GetMethod("Invoke").GetParameters();
            // Position i picks the value, so a string second parameter gets "text 1" and an enum
            // parameter gets its member with value i.
            object[] fired = parameters.Select((parameter, i) => Value(parameter.ParameterType, i)).ToArray();
            // The source may write ref results into args, so fired is cloned to stay the original
            // for comparison.
            object[] args = (object[])fired.Clone();
            source.Fire(iid, name, args);
            // twice sits in two sinks, so one fire calls it two times.
            Assert.Equal(2, twiceCalls.Count);
            Assert.Equal(fired, twiceCalls[0]);
            Assert.Single(onceCalls);
            // What the handler wrote to its ref parameters comes back to the source; the rest is as fired.
            Assert.Equal(parameters.Select((parameter, i) => parameter.ParameterType.IsByRef ? Value(parameter.ParameterType, 100 + i) : fired[i]), args);

            remove.Invoke(provider, new object[] { twice });
            // Removal unadvises the first matching sink, which was advised first, so only the
            // first cookie is gone.
            Assert.Equal(cookies.Skip(1), source.Cookies(iid));
            source.Fire(iid, name, (object[])fired.Clone());
            Assert.Equal(3, twiceCalls.Count);
            remove.Invoke(provider, new object[] { twice });
            Assert.Equal(cookies.Skip(2), source.Cookies(iid));
            source.Fire(iid, name, (object[])fired.Clone());
            // After both removals twice stays at 3 calls, while once has received all three fires.
            Assert.Equal(3, twiceCalls.Count);
            Assert.Equal(3, onceCalls.Count);

            // Dispose unadvises what is left, then releases the connection point, which
            // Marshal.ReleaseComObject refuses for the stand-in: it is no real COM object.
            Assert.Throws<ArgumentException>(() => provider.Dispose());
            // Dispose threw, yet every cookie was already unadvised, because the unadvising comes
            // before the release.
            Assert.Empty(source.Cookies(iid));
        }

        /// <summary>
        /// A handler of the given delegate type that records its arguments and writes
        /// Value(type, 100 + position) to each ref parameter.
        /// </summary>
        private static Delegate Handler(Type handlerType, List<object[]> calls)
        {
            // Parameters keep the delegate's types, so a ByRef type yields a ref parameter that
            // Expression.Assign can write.
            ParameterExpression[] parameters = handlerType.GetMethod("Invoke").GetParameters()
                .Select(parameter => Expression.Parameter(parameter.ParameterType, parameter.Name)).ToArray();
            var body = new List<Expression>
            {
                Expression.Call(Expression.Constant(calls), typeof(List<object[]>).GetMethod("Add"),
                    Expression.NewArrayInit(typeof(object), parameters.Select(parameter => Expression.Convert(parameter, typeof(object)))))
            };
            // Uses the same 100 + position as the test's expectation, so ref results are told
            // apart from the fired values.
            body.AddRange(parameters.Select((parameter, i) => (parameter, i)).Where(p => p.parameter.IsByRef)
                .Select(p => Expression.Assign(p.parameter, Expression.Constant(Value(p.parameter.Type, 100 + p.i), p.parameter.Type))));
            return Expression.Lambda(handlerType, Expression.Block(body), parameters).Compile();
        }

        private static object Value(Type type, int n)
        {
            // A ByRef type such as int& is reduced to int before choosing a value.
            type = type.IsByRef ? type.GetElementType() : type;
            if (type == typeof(string))
            {
                return "text " + n;
            }
            if (type.IsEnum)
            {
                return Enum.ToObject(type, n);
            }
            // Any other value type gets n converted to it; a reference type other than string,
            // such as clsREGS_OFFLINE, gets null.
            return type.IsValueType ? Convert.ChangeType(n, type) : null;
        }
    }
}
