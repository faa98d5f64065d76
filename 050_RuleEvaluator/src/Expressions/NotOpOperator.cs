namespace RuleEvaluator.Expressions
{
    using System;

    using global::RuleEvaluator.Builder.ExpressionBuilders;

    /// <summary>
    /// This class represents the NOT operator on a given expression 
    /// </summary>
    public class NotOpOperator : CompositeExpression
    {
        private NotOpOperator() : base() { }
        public NotOpOperator(IExpression exp) : base(exp) { }

        /// <summary>
        /// This Method evaluates if the least to zero given expression does not evaulate to true on the given context.
        /// </summary>
        /// <param name="context">Rule's context</param>
        /// <returns></returns>
        public override bool Evaluate(IContext<ConditionKey> context)
        {
            // Only the first child is used. PreProcess enforces that there is exactly one.
            return !m_expressions[0].Evaluate(context);
        }

        /// <summary>
        /// This method raises an exception if the NOT operator contains more than one or zero expessions.
        /// </summary>
        public override void PreProcess()
        {
            // Zero or several children are reported here, at preprocessing, instead of during
            // evaluation.
            if (m_expressions.Count != 1)
            {
                throw new Exception("NotOpExpression must contain one expression");
            }
            base.PreProcess();
        }

        public override double CompositeComplexityScore()
        {
            return Constants.SCORE_COMPOSITE_NOT;
        }
    }
}
