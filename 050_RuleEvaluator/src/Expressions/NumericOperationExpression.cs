namespace RuleEvaluator.Expressions
{
    using System;
    using System.Globalization;

    using global::RuleEvaluator.Builder.ExpressionBuilders;

    /// <summary>
    /// This class represents a numeric comparison: operation(context value, given value)
    /// </summary>
    public class NumericOperationExpression : BaseExpression
    {
        private Func<double, double, bool> m_operation;

        public NumericOperationExpression(ConditionKey key, object value, Func<double, double, bool> operation)
        {
            m_key = key;
            m_value = value;
            m_operation = operation;
        }

        /// <summary>
        /// A missing or non-numeric value on either side evaluates false.
        /// </summary>
        public override bool Evaluate(IContext<ConditionKey> context)
        {
            double x, y;
            object val = context.GetValue(m_key);
            return val != null && m_value != null
                && Double.TryParse(val.ToString(), NumberStyles.Float, CultureInfo.InvariantCulture, out x)
                && Double.TryParse(m_value.ToString(), NumberStyles.Float, CultureInfo.InvariantCulture, out y)
                && m_operation(x, y);
        }

        public override double ComplexityScore()
        {
            return Constants.SCORE_NUMERIC;
        }
    }
}
