namespace RuleEvaluator.Expressions
{
    using System.Collections.Generic;

    using global::RuleEvaluator.Builder;
    using global::RuleEvaluator.Builder.ExpressionBuilders;

    /// <summary>
    /// This class represents an OR operator between given expressions 
    /// </summary>
    public class OrOpExpression : CompositeExpression
    {
        public OrOpExpression(params IExpression[] expressions) : base(expressions) { }

        /// <summary>
        /// This method evaluates if at least one of the expressions within this class evaluates true
        /// </summary>
        /// <param name="context">Rule's context</param>
        /// <returns></returns>
        public override bool Evaluate(IContext<ConditionKey> context)
        {
            List<IExpression>.Enumerator it = m_expressions.GetEnumerator();
            bool evaluation = false;

            // Evaluation stops at the first true child. An empty list returns false.
            while (!evaluation && it.MoveNext())
            {
                evaluation = it.Current.Evaluate(context);
            }

            return evaluation;
        }

        public override void PreProcess()
        {
            // Cheaper children run first, so a quick match can skip costly regex or time-frame
            // checks.
            m_expressions.Sort(new ExpressionComplexityComparer());

            base.PreProcess();
        }

        public override double CompositeComplexityScore()
        {
            return Constants.SCORE_COMPOSITE_OR;
        }
    }
}
