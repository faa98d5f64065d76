namespace RuleEvaluator.Expressions
{
    using System;
    using System.Linq;
    using System.Text.RegularExpressions;

    using global::RuleEvaluator.Builder.ExpressionBuilders;

    /// <summary>
    /// This class represents a simple Regular Expression match
    /// </summary>
    public class RegexExpression : BaseExpression
    {
        /// <summary>
        /// This Ctor constructs an Expression from value and key
        /// </summary>
        public RegexExpression(ConditionKey key, object value)
        {
            m_value = value;
            m_key = key;
            m_allowedTypes.AddRange(new Type[] { typeof(string) });
        }

        /// <summary>
        /// This method Evaluates if the object in the context has the desired Value
        /// </summary>
        public override bool Evaluate(IContext<ConditionKey> context)
        {
            string val = context.GetValue(this.m_key) as string;
            bool result = false;

            if (val != null)
            {
                try
                {
                    // A non-string or null pattern leaves the result false.
                    if (this.m_value as string != null)
                    {
                        // Any exception from matching, including a malformed pattern, is caught
                        // and counts as no match. The pattern is parsed again on every call.
                        result = Regex.Match(val, (this.m_value as string)).Success;
                    }
                }
                catch
                {
                    result = false;
                }
            }

            return result;
        }

        public override double ComplexityScore()
        {
            return Constants.SCORE_REGEX;
        }
    }
}
