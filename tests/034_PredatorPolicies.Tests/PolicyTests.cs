using System;
using System.Threading;
using Predator.Policies;
using Xunit;

namespace PredatorPolicies.Tests
{
    public class DoOnlyCountTests
    {
        [Fact]
        public void RunsAtMostMaxCountTimesUntilReset()
        {
            var policy = new DoOnlyCount(2);
            int runs = 0;
            for (int i = 0; i < 5; i++) { policy.Apply(() => runs++); }
            Assert.Equal(2, runs);
            Assert.True(policy.PastCount);

            policy.Reset(1);
            policy.Apply(() => runs++);
            policy.Apply(() => runs++);
            Assert.Equal(3, runs);
        }

        [Fact]
        public void ZeroCountNeverRuns()
        {
            var policy = new DoOnlyCount(0);
            policy.Apply(() => throw new InvalidOperationException());
            Assert.True(policy.PastCount);
        }

        [Fact]
        public void ResetInsideApplyDoesNotCountThatRun()
        {
            var policy = new DoOnlyCount(1);
            policy.Apply(() => policy.Reset(1));
            Assert.False(policy.PastCount);
        }
    }

    public class OnceEveryTests
    {
        [Fact]
        public void RunsOncePerPeriodAndAgainAfterIt()
        {
            var policy = new OnceEvery(TimeSpan.FromMilliseconds(200));
            int runs = 0;
            policy.Apply(() => runs++);
            policy.Apply(() => runs++);
            Assert.Equal(1, runs);
            Assert.True(policy.isSet);

            Thread.Sleep(300);
            policy.Apply(() => runs++);
            Assert.Equal(2, runs);
        }

        [Fact]
        public void ResetLetsTheNextApplyRunAtOnce()
        {
            var policy = new OnceEvery();
            int runs = 0;
            policy.Apply(() => runs++);
            policy.Reset();
            Assert.False(policy.isSet);
            policy.Apply(() => runs++);
            Assert.Equal(2, runs);
        }
    }
}
