namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public static class InteractionExtensions
    {
        /// <summary>
        /// Turns an event-based interaction into a return value. This only works if Execute raises
        /// OnResult synchronously; otherwise default(TResult) comes back. Every call adds one more
        /// handler that is never removed.
        /// </summary>
        public static TResult Call<TResult>(this IInteraction<TResult> interaction)
        {
            var result = default(TResult);

            interaction.OnResult += answer => result = answer;
            interaction.Execute();

            return result;
        }

        /// <summary>
        /// Same as above for interactions that take an input.
        /// </summary>
        public static TResult Call<TInput, TResult>(this IInteraction<TInput, TResult> interaction, TInput input)
        {
            var result = default(TResult);

            interaction.OnResult += answer => result = answer;
            interaction.Execute(input);

            return result;
        }

    }
}
