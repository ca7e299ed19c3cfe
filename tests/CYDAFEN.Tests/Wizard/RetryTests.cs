/*
 * Checks that Retry.RetryAction repeats a failing action up to the given count and rethrows when
 * every try fails.
 */
using System;
using CYDAFEN.Controls;
using Xunit;

namespace CYDAFEN.Tests.Wizard
{
	public class RetryTests
	{
		[Fact]
		public void RetriesUntilTheActionSucceedsAndPassesOnTheLastFailure()
		{
			int runs = 0;
			// The action throws on runs 1 and 2 and succeeds on run 3, within the 5 allowed.
			Retry.RetryAction(() => { if (++runs < 3) throw new UnauthorizedAccessException(); }, 5, 1);
			Assert.Equal(3, runs);

			runs = 0;
			// Both of the 2 tries fail, so the last UnauthorizedAccessException reaches the
			// caller.
			Assert.Throws<UnauthorizedAccessException>(() => Retry.RetryAction(() => { runs++; throw new UnauthorizedAccessException(); }, 2, 1));
			Assert.Equal(2, runs);
		}
	}
}
