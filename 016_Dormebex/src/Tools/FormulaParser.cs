/*
 * Evaluates a formula string to a double with a recursive-descent parser. performCalculation trims
 * the text and reads the first character. Expression then handles + and -, SimpleExpression
 * handles * and /, Term handles ^, SignFactor handles a leading minus, and Factor handles numbers,
 * brackets, IF conditionals and named functions. All levels share one cursor, passed by ref as a
 * 1-based position plus the current character, and each level returns with the cursor on the first
 * character it did not use. Syntax that cannot be parsed makes a level return false, which
 * performCalculation turns into an input-format error, while domain faults throw at once after
 * storing a position in m_nBadCharacter.
 */
using System;
using System.Globalization;
using System.Threading;

namespace Dormebex.Tools
{
	public class FormulaParser
	{
		/// <summary>
		/// Returns the value of the whole formula or throws. m_nOffset is only ever added to, so on
		/// each call it grows by that formula's count of leading blanks. For "2+3*4", Expression
		/// returns 2 + 12 = 14 and leaves the cursor past the end.
		/// </summary>
		public double performCalculation(String formula)
		{
			int nPosition = 0;
			string strCharacter = string.Empty;
			double dfResult = 0.0;
			m_nBadCharacter = -1; // no bad character
			m_strFunction = formula;
			// It is assumed that start position in string was m_nOffset + 1
			int length = m_strFunction.Length;
			m_strFunction = m_strFunction.TrimStart();
			// The count of removed leading blanks is kept so that reported error positions can be
			// shifted by it.
			length -= m_strFunction.Length; // length is a delta
			m_strFunction = m_strFunction.TrimEnd();
			m_nOffset += length;
			// The text is already trimmed, so false here means the formula is empty.
			if (Char_n(ref nPosition, ref strCharacter))
			{
				// A current character that is not empty means text was left over: "2)" parses 2,
				// stops on ")" and fails this test.
				if (Expression(ref nPosition, ref strCharacter, ref dfResult) && strCharacter.Length == 0)
				{
					return dfResult;
				}
				else
				{
					throw invokeError("Error.InputFormat");
				}
			}
			else
			{
				throw invokeError("Error.Formula.NotEntered");
			}
		}

		/// <summary>
		/// Cuts next character from buffer.
		/// </summary>
		/// <param name="nPosition">Current offset in buffer.</param>
		/// <param name="strCharacter">Current character.</param>
		/// <returns>False if nothing cut.</returns>
		/// <remarks>
		/// "Position" keeps the index after the cut character. If the cutting is failed, "position" changes anyway.
		/// It is assumed that "position" starts with 0, so the return value of this method must not checked for 0.
		/// </remarks>
		private bool Char_n(ref int nPosition, ref string strCharacter)
		{
			// Blanks are skipped, so tokens may be spaced freely. At the end strCharacter becomes
			// empty and nPosition is Length + 1, which Factor relies on to cut a trailing number.
			do
			{
				nPosition++;
				if (nPosition <= m_strFunction.Length)
				{
					strCharacter = m_strFunction.Substring(nPosition - 1, 1);
				}
				else
				{
					strCharacter = string.Empty;
					return false;
				}
			}
			while (strCharacter == " ");
			return true;
		}

		/// <summary>
		/// Sums and differences of SimpleExpression results are folded left to right, so 8-3-2
		/// gives 3.
		/// </summary>
		private bool Expression(ref int nPosition, ref string strCharacter, ref double dfResult)
		{
			if (!SimpleExpression(ref nPosition, ref strCharacter, ref dfResult))
			{
				return false;
			}
			while ((strCharacter == "+") || (strCharacter == "-"))
			{
				string strOperation = strCharacter;
				// An operator with nothing after it, as in "5+", makes the parse fail.
				if (!Char_n(ref nPosition, ref strCharacter))
				{
					return false;
				}
				double dfNextResult = 0.0;
				if (!SimpleExpression(ref nPosition, ref strCharacter, ref dfNextResult))
				{
					return false;
				}
				if (strOperation == "+")
				{
					dfResult += dfNextResult;
				}
				else if (strOperation == "-")
				{
					dfResult -= dfNextResult;
				}
			}
			return true; // оба операнда коректни и изчислени
		}

		/// <summary>
		/// Products and quotients of Term results are folded left to right, so 8/4/2 gives 1.
		/// </summary>
		private bool SimpleExpression(ref int nPosition, ref string strCharacter, ref double dfResult)
		{
			double dfNextResult = 0.0;
			if (!Term(ref nPosition, ref strCharacter, ref dfResult))
			{
				return false;
			}
			// oldPos is captured once, before the loop, so a zero divisor reports the position of
			// the first * or / in the chain: in 2*3/0 that is the *, at position 2.
			int oldPos = nPosition;
			while ((strCharacter == "*") || (strCharacter == "/"))
			{
				string strOperation = strCharacter;
				if (!Char_n(ref nPosition, ref strCharacter))
				{
					return false;
				}
				if (!Term(ref nPosition, ref strCharacter, ref dfNextResult))
				{
					return false;
				}
				if (strOperation == "*")
				{
					dfResult *= dfNextResult;
				}
				else if (strOperation == "/")
				{
					if (dfNextResult != 0)
					{
						dfResult /= dfNextResult;
					}
					else
					{
						m_nBadCharacter = oldPos + m_nOffset;
						throw invokeError("Error.Formula.DivisionByZero");
					}
				}
			}
			return true;
		}

		/// <summary>
		/// ^ is applied left to right, so 2^3^2 is (2^3)^2 = 64. SignFactor takes the minus first,
		/// so -2^2 is (-2)^2 = 4.
		/// </summary>
		private bool Term(ref int nPosition, ref string strCharacter, ref double dfResult)
		{
			if (!SignFactor(ref nPosition, ref strCharacter, ref dfResult))
			{
				return false;
			}
			int oldPos = nPosition;
			while (strCharacter == "^")
			{
				if (!Char_n(ref nPosition, ref strCharacter))
				{
					return false;
				}
				double dfNextResult = 0.0;
				if (!SignFactor(ref nPosition, ref strCharacter, ref dfNextResult))
				{
					return false;
				}
				// A base of zero or less is refused when the exponent is not an integer or lies
				// within [-1, 1]. (-2)^3 passes because 3 is an integer and |3| > 1, while
				// (-8)^0.5 and 0^1 throw.
				if (dfResult <= 0 && Math.Abs(dfNextResult) <= 1 || dfResult <= 0 && dfNextResult != (int)dfNextResult)
				{
					m_nBadCharacter = oldPos + m_nOffset;
					throw invokeError("Error.Formula.NegativeRoot");
				}
				dfResult = Math.Pow(dfResult, dfNextResult);
			}
			return true;
		}

		/// <summary>
		/// Only one leading minus is taken here. A second minus reaches Factor, which matches no
		/// operand form for it, so --2 fails while -(-2) gives 2.
		/// </summary>
		private bool SignFactor(ref int nPosition, ref string strCharacter, ref double dfResult)
		{
			double dfSign = 1.0;
			if (strCharacter == "-")
			{
				if (!Char_n(ref nPosition, ref strCharacter))
				{
					return false;
				}
				dfSign = -1.0;
			}
			if (!Factor(ref nPosition, ref strCharacter, ref dfResult))
			{
				return false;
			}
			dfResult *= dfSign;
			return true;
		}

		/// <summary>
		/// Parses a number, a bracketed expression, IF(cond) a [ELSE b], or a named function with a
		/// bracketed argument. On success the cursor is left on the character that follows the
		/// operand.
		/// </summary>
		private bool Factor(ref int nPosition, ref string strCharacter, ref double dfResult)
		{
			string strResult = string.Empty;
			// parse double and reading when meet  '0' >= or >= '9'
			int begin;
			// A number is any run of digits and DOT. The scan accepts a run with two separators,
			// and Double.Parse then rejects it with the position of the run's first character.
			if ((strCharacter[0] >= DIGIT_0 && strCharacter[0] <= DIGIT_9) || strCharacter[0] == DOT)
			{
				begin = nPosition;
				while (Char_n(ref nPosition, ref strCharacter))
				{
					if (!(strCharacter[0] >= DIGIT_0 && strCharacter[0] <= DIGIT_9) && strCharacter[0] != DOT)
					{
						break;
					}
				}
				// nPosition now points at the first character after the run, or at Length + 1, so
				// "12+3" gives begin 1, nPosition 3 and the text "12". Blanks inside the run are
				// included, because Char_n skipped over them.
				string temp = m_strFunction.Substring(begin - 1, nPosition - begin);
				if (!DoubleParse(temp, ref dfResult))
				{
					m_nBadCharacter = begin + m_nOffset;
					throw invokeError("Error.InputFormat");
				}
				return true;
			}
			else
			{
				strCharacter.ToUpper();
				if (strCharacter == LPAREN)
				{
					// begin2 is the position of the (, which is reported when nothing follows it
					// or no ) closes the expression.
					int begin2 = nPosition;
					if (Char_n(ref nPosition, ref strCharacter))
					{
						if (!Expression(ref nPosition, ref strCharacter, ref dfResult))
						{
							return false;
						}
						if (strCharacter == RPAREN)
						{
							Char_n(ref nPosition, ref strCharacter);
							return true;
						}
					}
					m_nBadCharacter = begin2 + m_nOffset;
					throw invokeError("Error.Formula.CloseBracket");
				}
				else
				{
					// IF is tried before the function names and matched without regard to case.
					// FollowedIf leaves nPosition on the F, so the next Char_n reads what follows.
					if (FollowedIf(ref nPosition))
					{
						double left = 0.0;
						double right = 0.0;

						if (!Char_n(ref nPosition, ref strCharacter)) return false;
						if (strCharacter != "(") return false;

						if (!Char_n(ref nPosition, ref strCharacter)) return false;
						if (!Expression(ref nPosition, ref strCharacter, ref left)) return false;

						// The comparison token is read at the character where the left Expression
						// stopped.
						EStandardCondition condition = FollowedCondition(ref nPosition);
						if (condition == EStandardCondition.ASC_CONDITION_UNKNOWN) return false;

						if (!Char_n(ref nPosition, ref strCharacter)) return false;
						if (!Expression(ref nPosition, ref strCharacter, ref right)) return false;
						bool evaluate = evaluateExpressionByValue(condition, left, right);
						if (strCharacter != ")") return false;

						if (!Char_n(ref nPosition, ref strCharacter)) return false;

						double value1 = 0.0;
						double value2 = 0.0;

						// Each branch is a single Factor, so IF(1<2) 1+2 is (IF(1<2) 1)+2 = 3.
						// Both branches are parsed and evaluated, so a domain error in the branch
						// not chosen still throws.
						if (!Factor(ref nPosition, ref strCharacter, ref value1)) return false;

						// Without ELSE the false branch is 0, so IF(2<1) 5 gives 0.
						if (FollowedElse(ref nPosition))
						{
							if (!Char_n(ref nPosition, ref strCharacter)) return false;

							if (!Factor(ref nPosition, ref strCharacter, ref value2)) return false;
						}

						dfResult = evaluate ? value1 : value2;

						return true;
					}
					EStandardFunction type = FollowedFunction(ref nPosition);
					if (type != EStandardFunction.AFP_FUNCTION_UNKNOWN)
					{
						begin = nPosition;
						// The ( must come right after the name. The error position is the
						// character after the name's last letter.
						if (!Char_n(ref nPosition, ref strCharacter) || strCharacter != LPAREN) // open Paren
						{
							m_nBadCharacter = (begin + 1) + m_nOffset;
							throw invokeError("Error.Formula.BracketEnclosing");
						}
						// begin now marks the (, which is the position reported for domain errors.
						// Handing the ( to Factor makes it evaluate the whole bracketed argument,
						// so sqrt(2+2) gives 2.
						begin = nPosition;
						if (Factor(ref nPosition, ref strCharacter, ref dfResult))
						{
							switch (type)
							{
								case EStandardFunction.AFP_FUNCTION_SQRT:
									if (dfResult < 0)
									{
										m_nBadCharacter = begin + m_nOffset;
										throw invokeError("Error.Formula.NegativeSqrt");
									}
									dfResult = Math.Sqrt(dfResult);
									break;
								// Zero passes the negative checks here and in LN, so log(0) and
								// ln(0) yield negative infinity from Math.
								case EStandardFunction.AFP_FUNCTION_LOG:
									if (dfResult < 0)
									{
										m_nBadCharacter = begin + m_nOffset;
										throw invokeError("Error.Formula.NegativeLog");
									}
									dfResult = Math.Log10(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_LN:
									if (dfResult < 0)
									{
										m_nBadCharacter = begin + m_nOffset;
										throw invokeError("Error.Formula.NegativeLn");
									}
									dfResult = Math.Log(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_EXP:
									dfResult = Math.Exp(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_SIN:
									dfResult = Math.Sin(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_COS:
									dfResult = Math.Cos(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_TAN:
									// Only a cosine that is exactly zero is refused.
									if (Math.Cos(dfResult) == 0)
									{
										m_nBadCharacter = begin + m_nOffset;
										throw invokeError("Error.Formula.TanPiHalf");
									}
									dfResult = Math.Tan(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_ASIN:
									if (Math.Abs(dfResult) > 1)
									{
										m_nBadCharacter = begin + m_nOffset;
										throw invokeError("Error.Formula.Asin");
									}
									dfResult = Math.Asin(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_ACOS:
									if (Math.Abs(dfResult) > 1)
									{
										m_nBadCharacter = begin + m_nOffset;
										throw invokeError("Error.Formula.Acos");
									}
									dfResult = Math.Acos(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_ATAN:
									dfResult = Math.Atan(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_SINH:
									dfResult = Math.Sinh(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_COSH:
									dfResult = Math.Cosh(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_TANH:
									dfResult = Math.Tanh(dfResult);
									break;
								case EStandardFunction.AFP_FUNCTION_ABS:
									dfResult = Math.Abs(dfResult);
									break;
							}
							return true;
						}
					}
				}
			}
			// Reached when no operand form matches the current character, or when a function
			// argument fails to parse without throwing.
			return false;
		}

		/// <summary>
		/// Double.Parse uses the current culture, which matches the separator stored in DOT. Any
		/// exception it raises becomes false.
		/// </summary>
		private bool DoubleParse(string text, ref double d)
		{
			try
			{
				d = Double.Parse(text);
			}
			catch (Exception)
			{
				return false;
			}
			return true;
		}

		/// <summary>
		/// Checks, without regard to case, whether IF starts at index nPosition - 1, the current
		/// character. On a match nPosition moves onto the last letter; otherwise it is unchanged.
		/// </summary>
		bool FollowedIf(ref int nPosition)
		{
			string text = "IF";
			int length = text.Length;
			if (nPosition - 1 + length > m_strFunction.Length)
			{
				return false;
			}
			string temp = m_strFunction.Substring(nPosition - 1, length).ToUpper();
			if (temp == text)
			{
				nPosition += length - 1;
				return true;
			}

			return false;
		}

		/// <summary>
		/// Pairs a comparison token with its condition; FollowedCondition scans a table of these.
		/// </summary>
		class CStandardCondition
		{
			public CStandardCondition(EStandardCondition type, string name)
			{
				m_Type = type;
				m_Name = name;
			}

			public EStandardCondition Type
			{
				get { return m_Type; }
			}

			public string Name
			{
				get { return m_Name; }
			}

			private EStandardCondition m_Type;
			private string m_Name;
		}

		/// <summary>
		/// The first prefix match wins, so the two-character tokens come before &lt;, &gt; and =
		/// and &lt;= is not read as &lt;. The reversed forms =&lt; and =&gt; map to the same
		/// conditions, and = matches the same as ==.
		/// </summary>
		private static CStandardCondition[] sm_StandardConditions =
			{
				new CStandardCondition(EStandardCondition.ASC_CONDITION_LESS_EQUAL, "<="),
				new CStandardCondition(EStandardCondition.ASC_CONDITION_LESS_EQUAL, "=<"),
				new CStandardCondition(EStandardCondition.ASC_CONDITION_GREAT_EQUAL, ">="),
				new CStandardCondition(EStandardCondition.ASC_CONDITION_GREAT_EQUAL, "=>"),
				new CStandardCondition(EStandardCondition.ASC_CONDITION_EQUAL, "=="),
				new CStandardCondition(EStandardCondition.ASC_CONDITION_NOT_EQUAL, "!="),
				new CStandardCondition(EStandardCondition.ASC_CONDITION_NOT_EQUAL, "=!"),
				new CStandardCondition(EStandardCondition.ASC_CONDITION_LESS, "<"),
				new CStandardCondition(EStandardCondition.ASC_CONDITION_GREAT, ">"),
				new CStandardCondition(EStandardCondition.ASC_CONDITION_EQUAL, "=")
			};

		/// <summary>
		/// For "3&gt;=2" with the cursor on &gt;, the tokens &lt;= and =&lt; fail and &gt;=
		/// matches, which moves nPosition onto the =. Tokens that would run past the end are
		/// skipped.
		/// </summary>
		EStandardCondition FollowedCondition(ref int nPosition)
		{
			for (uint i = 0; i < sm_StandardConditions.Length; ++i)
			{
				string text = sm_StandardConditions[i].Name.ToUpper();
				int length = text.Length;
				if (nPosition - 1 + length > m_strFunction.Length)
				{
					continue;
				}
				string temp = m_strFunction.Substring(nPosition - 1, length).ToUpper();
				if (temp == text)
				{
					nPosition += length - 1;
					return sm_StandardConditions[i].Type;
				}
			}

			return EStandardCondition.ASC_CONDITION_UNKNOWN;
		}

		/// <summary>
		/// NOT_EQUAL is true whenever == is false, including when either side is NaN. Any other
		/// condition, UNKNOWN included, throws an input-format error.
		/// </summary>
		bool evaluateExpressionByValue(EStandardCondition condition, double left, double right)
		{
			switch (condition)
			{
				case EStandardCondition.ASC_CONDITION_LESS_EQUAL: return left <= right;
				case EStandardCondition.ASC_CONDITION_GREAT_EQUAL: return left >= right;
				case EStandardCondition.ASC_CONDITION_LESS: return left < right;
				case EStandardCondition.ASC_CONDITION_GREAT: return left > right;
				case EStandardCondition.ASC_CONDITION_EQUAL: return left == right;
				case EStandardCondition.ASC_CONDITION_NOT_EQUAL: return !(left == right);
				default: throw invokeError("Error.InputFormat");
			}
		}

		/// <summary>
		/// Matches ELSE by the same rule that FollowedIf uses.
		/// </summary>
		bool FollowedElse(ref int nPosition)
		{
			string text = "ELSE";
			int length = text.Length;
			if (nPosition - 1 + length > m_strFunction.Length)
			{
				return false;
			}
			string temp = m_strFunction.Substring(nPosition - 1, length).ToUpper();
			if (temp == text)
			{
				nPosition += length - 1;
				return true;
			}
			return false;
		}

		private class CStandardFunction
		{
			public CStandardFunction(EStandardFunction function, string name)
			{
				m_Function = function;
				m_Name = name;
			}

			public EStandardFunction Function
			{
				get { return m_Function; }
			}

			public string Name
			{
				get { return m_Name; }
			}


			private EStandardFunction m_Function;
			private string m_Name;
		}

		/// <summary>
		/// The first prefix match wins, so sinh, cosh and tanh come before sin, cos and tan.
		/// Otherwise "sinh(1)" would match sin and throw a bracket error on the h.
		/// </summary>
		private static CStandardFunction[] sm_StandardFunctions =
		{
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_SQRT, "sqrt"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_LOG, "log"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_LN, "ln"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_EXP, "exp"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_ASIN, "asin"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_ACOS, "acos"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_ATAN, "atan"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_SINH, "sinh"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_COSH, "cosh"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_TANH, "tanh"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_SIN, "sin"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_COS, "cos"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_TAN, "tan"),
			new CStandardFunction(EStandardFunction.AFP_FUNCTION_ABS, "abs")
		};

		/// <summary>
		/// Compares the lower-cased text at the cursor with each name. On a match nPosition moves
		/// onto the name's last letter; otherwise UNKNOWN is returned and nPosition is unchanged.
		/// </summary>
		private EStandardFunction FollowedFunction(ref int nPosition)
		{
			for (int i = 0; i < sm_StandardFunctions.Length; ++i)
			{
				string text = sm_StandardFunctions[i].Name.ToLower();
				int length = text.Length;
				if (nPosition - 1 + length > m_strFunction.Length)
				{
					continue;
				}
				string temp = m_strFunction.Substring(nPosition - 1, length).ToLower();
				if (temp == text)
				{
					nPosition += length - 1;
					return sm_StandardFunctions[i].Function;
				}
			}

			return EStandardFunction.AFP_FUNCTION_UNKNOWN;
		}

		#region Error Handling

		/// <summary>
		/// Looks up the message by its resource id and returns the exception that
		/// FromFailureException builds from it. Callers throw this exception, first setting
		/// m_nBadCharacter wherever a position is known.
		/// </summary>
		System.Exception invokeError(string ids)
		{
			Dormebex.PropertyGrid.Commands.FailureArgs args = new PropertyGrid.Commands.FailureArgs();
			args.Failure = true;
			args.Message = UserControl.ElsatraPropertyPage.ElsatraPG_ErrorStr.ErrorString.GetString(ids);
			return args.FromFailureException();
		}

		#endregion

		#region Constants
		private const string PLUS = "+";
		private const string MINUS = "-";
		private const string MUL = "*";
		private const string DIV = "/";
		private const string POW = "^";
		private const string LPAREN = "(";
		private const string RPAREN = ")";

		private const char DIGIT_0 = '0';
		private const char DIGIT_9 = '9';

		/// <summary>
		/// Not const, because the static constructor replaces it with the culture's decimal
		/// separator.
		/// </summary>
		private static char DOT = '.';

		#endregion
		private string m_strFunction = string.Empty;
		private string m_strErrortext = string.Empty;
		/// <summary>
		/// Holds -1 once a calculation starts; otherwise it is a 1-based position in the trimmed
		/// text plus m_nOffset.
		/// </summary>
		private int m_nBadCharacter;
		private int m_nOffset;

		/// <summary>
		/// Runs once, before the type is first used, so later culture changes do not reach DOT. A
		/// separator longer than one character leaves '.' in place.
		/// </summary>
		static FormulaParser()
		{
			System.Globalization.NumberFormatInfo nfi = Thread.CurrentThread.CurrentCulture.NumberFormat;
			string ds = nfi.NumberDecimalSeparator;
			if (ds.Length == 1)
				DOT = ds[0];
		}
	}
}
