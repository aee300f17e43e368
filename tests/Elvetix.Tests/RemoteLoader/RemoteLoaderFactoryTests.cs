/*
 * Has the remote loader factory create an expression from an assembly path, a type name and
 * constructor arguments, then runs it.
 */
using System;
using RemoteLoader;
using Xunit;

namespace Elvetix.Tests.RemoteLoader
{
    public class Answer : IExpression
    {
        private readonly int _value;
        public Answer(int value) { _value = value; }
        /// <summary>
        /// Doubling the argument proves the 21 passed to Create reached the constructor: 21 comes
        /// back as 42.
        /// </summary>
        public object Execute() { return _value * 2; }
    }

    public class RemoteLoaderFactoryTests
    {
        [Fact]
        public void CreateFromAssemblyFileRunsTheExpression()
        {
            var factory = new RemoteLoaderFactory();
            IExpression expression = factory.Create(typeof(Answer).Assembly.Location, typeof(Answer).FullName, new object[] { 21 });
            Assert.Equal(42, expression.Execute());
        }
    }
}
