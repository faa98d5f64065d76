namespace RuleEvaluator.Expressions
{
    using System;

    using global::RuleEvaluator.Builder.ExpressionBuilders;

    /// <summary>
    /// This class represents a simple equality between the context's value and the given value
    /// </summary>
    public class EqualsExpression : BaseExpression
    {
        public EqualsExpression(ConditionKey key, object value)
        {
            m_key = key;
            m_value = value;
        }

        /// <summary>
        /// Both sides are compared as text, ignoring case; a missing context value is no match.
        /// </summary>
        public override bool Evaluate(IContext<ConditionKey> context)
        {
            object val = context.GetValue(m_key);
            return val != null && m_value != null
                && String.Equals(val.ToString(), m_value.ToString(), StringComparison.OrdinalIgnoreCase);
        }

        public override double ComplexityScore()
        {
            return Constants.SCORE_EQUALS;
        }
    }
}
