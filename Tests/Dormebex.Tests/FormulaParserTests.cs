using System;
using Dormebex.Tools;
using Xunit;

namespace Dormebex.Tests
{
    public class FormulaParserTests
    {
        public FormulaParserTests() { HostOff.Init(); }

        [Theory]
        [InlineData("2*(3+4)", 14.0)]
        [InlineData(" 10 - 4/2 ", 8.0)]
        [InlineData("sqrt(16)+2^3", 12.0)]
        [InlineData("-8^3", -512.0)]
        public void TypedInputIsCalculated(string input, double expected)
        {
            Assert.Equal(expected, new FormulaParser().performCalculation(input), 9);
        }

        [Theory]
        [InlineData("1/0", "Division durch Null.")]
        [InlineData("(1+2", "Die schließende Klammer fehlt.")]
        [InlineData("sqrt 4", "Nach dem Funktionsnamen fehlt die öffnende Klammer.")]
        [InlineData("sqrt(-4)", "sqrt: Der Wert darf nicht negativ sein.")]
        [InlineData("2 3", "Die Eingabe hat kein gültiges Zahlenformat.")]
        [InlineData("   ", "Es wurde kein Wert eingegeben.")]
        public void BadInputFailsWithItsMessage(string input, string message)
        {
            Exception ex = Assert.ThrowsAny<Exception>(() => new FormulaParser().performCalculation(input));
            // Validation failures carry the FailureArgs prefix in front of the localized text.
            Assert.Equal(Dormebex.PropertyGrid.Commands.FailureArgs.PREFIX + message, ex.Message);
        }
    }
}
