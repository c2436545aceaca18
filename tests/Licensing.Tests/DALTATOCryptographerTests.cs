/*
 * Checks that Boxing turns a text into a different string that Unboxing turns back, and that
 * Unboxing answers with a "Wrong Input. " message, without throwing, for text that Boxing did not
 * produce.
 */
using Xunit;

namespace Licensing.Tests
{
    public class DALTATOCryptographerTests
    {
        [Fact]
        public void Boxing_HidesATextAndUnboxingGivesItBack()
        {
            DALTATOCryptographer cryptographer = new DALTATOCryptographer();
            string boxed = cryptographer.Boxing("a text of the test's own");

            Assert.NotEqual("a text of the test's own", boxed);
            Assert.DoesNotContain("Wrong Input", boxed);
            Assert.Equal("a text of the test's own", cryptographer.Unboxing(boxed));
        }

        [Fact]
        public void Unboxing_AnswersWrongInputForATextThatIsNotBoxed()
        {
            Assert.StartsWith("Wrong Input. ", new DALTATOCryptographer().Unboxing("not boxed"));
        }
    }
}
